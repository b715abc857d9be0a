''' <summary>
''' Shows a small window with localized captions and hands its buttons off: Save calls filesave,
''' Load calls MainDisp.fileload95, and End closes the window.
''' </summary>
Public Class formSubDisp_LoadSave95Unit

    Private Sub formSubDisp_LoadSave_init95()
        Me.Text = My.Resources.SubDisp_LoadSave_007_formSubDisp_LoadSave
        lbl1unit.Text = My.Resources.SubDisp_LoadSave_006_lbl95unit95
        btnLoad.Text = My.Resources.SubDisp_LoadSave_002_btnLoad
        btnSave.Text = My.Resources.SubDisp_LoadSave_003_btnSave
        btnEnd.Text = My.Resources.SubDisp_LoadSave_001_btnEnd
        ' Anchors the window to MainDisp's lower right corner; for example, MainDisp at (100, 50)
        ' with size 1000x700 puts this window at (550, 500).
        Me.Location = New Point(MainDisp.Location.X + MainDisp.Width - 550, MainDisp.Location.Y + MainDisp.Height - 250)
    End Sub
    Private Sub formSubDisp_LoadSave95Unit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        formSubDisp_LoadSave_init95()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Call filesave()
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        Call MainDisp.fileload95()
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

End Class
