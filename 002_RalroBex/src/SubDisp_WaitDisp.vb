''' <summary>
''' Shows a wait dialog whose captions come from resources on load. Pressing Cancel beeps and flags
''' the cancel in the shared MonStat status word. Closing the form does nothing.
''' </summary>
Public Class SubDisp_WaitDisp
    '
    ' 通信待機のキャンセル処理
    '
    Private Sub Cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Cancel.Click
        Beep()
        ' Bit &H40 is only added to MonStat here, and other bits are left as they are.
        MonStat = MonStat Or &H40S
    End Sub


    Private Sub SubDisp_WaitDisp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub SubDisp_WaitDisp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.msg000
        Label1.Text = My.Resources.msg051
        Label2.Text = My.Resources.msgbox057
        Cmd_Cancel.Text = My.Resources.SubOpsetF003
    End Sub
End Class
