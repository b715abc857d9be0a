''' <summary>
''' Version information: this program's version, and the version of the unit chosen in Cmb_CH.
''' </summary>
Public Class Sub_about

    Private Sub Sub_about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        LblVersion.Text = My.Application.Info.ProductName & "  Ver " & My.Application.Info.Version.ToString
        Cmb_CH.Items.Clear()
        For i = 0 To Header.Connect_Max
            Cmb_CH.Items.Add(Header.Ch_Name(i))
        Next
        Cmb_CH.SelectedIndex = Header.ReadNo1
    End Sub

    ''' <summary>
    ''' Index = channel number. DataRD column 134 is the last word of the monitor block, the unit's
    ''' model version number that the item tables test (below 4, above 6, ...); it is shown only for
    ''' a connected unit.
    ''' </summary>
    Private Sub Cmb_CH_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmb_CH.SelectedIndexChanged
        If Cmb_CH.SelectedIndex >= 0 AndAlso Header.Connectflg(Cmb_CH.SelectedIndex) Then
            LblUnit.Text = "Unit version: " & DataRD(Cmb_CH.SelectedIndex, 134)
        Else
            LblUnit.Text = ""
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub

End Class
