''' <summary>
''' Trend chart of the PV of each connected channel, sampled once a second while the form is open.
''' Scale and shown channels are the settings in _graphSystemInfor.
''' </summary>
Public Class Chart

    Private Sub Chart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Graph1.SystemInfor = _graphSystemInfor
        NumLow.Value = _graphSystemInfor.ScaleLow
        NumHigh.Value = _graphSystemInfor.ScaleHigh
        For i = 0 To Header.Connect_Max
            Graph1.ChangeDeviceName(i, Header.Ch_Name(i))
            ChkCH.Items.Add(Header.Ch_Name(i), _graphSystemInfor.ChannelVisible(i))
        Next
        Timer1.Start()
    End Sub

    Private Sub Chart_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Takes the PV (DataRD column 119, item 120) of every channel, scaled by that channel's own
    ''' decimal point through MakeText2. A channel not connected, in an onlining error or with its
    ''' PV not read gets no point, as the main screen leaves its PV blank then.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim v(94) As Single
        Dim i As Short
        For i = 0 To 94
            If i <= Header.Connect_Max AndAlso Header.Connectflg(i) AndAlso Not onlining_error(i) AndAlso Not DataKB(i, 119) Then
                v(i) = Val(MakeText2(i, 120, DataRD(i, 119)))
            Else
                v(i) = Single.NaN
            End If
        Next
        Graph1.AddValues(Date.Now, v)
    End Sub

    Private Sub ChkCH_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ChkCH.ItemCheck
        _graphSystemInfor.ChannelVisible(e.Index) = (e.NewValue = CheckState.Checked)
        Graph1.Invalidate()
    End Sub

    Private Sub NumLow_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumLow.ValueChanged
        _graphSystemInfor.ScaleLow = NumLow.Value
        Graph1.Invalidate()
    End Sub

    Private Sub NumHigh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumHigh.ValueChanged
        _graphSystemInfor.ScaleHigh = NumHigh.Value
        Graph1.Invalidate()
    End Sub

End Class
