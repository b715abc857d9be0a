''' <summary>
''' Shows a progress wait dialog. On load it sets RunStat bit &amp;H4000, zeroes WaitBar, and clears
''' RunStat bits &amp;H2100 and the monthly copy flag. On closing it judges WaitBar's progress to
''' set or clear RunStat bits, then clears &amp;H4000 again.
''' </summary>
Public Class Subdisp_Wait
    Private Sub Subdisp_Wait_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()

        Me.Text = My.Resources.msg000
        Label1.Text = My.Resources.msg051

        RunStat = RunStat Or &H4000                 'Connetct To Server change flag
        WaitBar.Value = 0
        RunStat = RunStat And &HDEFFS                 'Upload time out flags clea
        If Header.copy1 = True Then
            Header.copy1 = False                    '毎月集計コピーフラグクリア
        End If

    End Sub

    Private Sub Subdisp_Wait_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Application.DoEvents()

        If Header.Demo_Flg = False AndAlso Header.kidousubwait = True Then
            Header.kidousubwait = False
            ' Closing while the bar is more than 5 short of Maximum, with MonStat bit &H10 or &H20
            ' set, counts as a cancel.
            If WaitBar.Value < (WaitBar.Maximum - 5) Then
                If (MonStat And &H30S) <> 0 Then
                    RunStat = RunStat Or E_statOPR.SetCancel_ware
                End If
            End If

            Dim sta As Short = 0
            For j = 0 To Header.Connect_Max
                If Header.Connectflg(j) = True Then sta = sta + 1
            Next
            ' For example, with Connect_Max 3, Maximum 400 and two connected slots, the threshold
            ' is 2*(400/4)=200.
            If WaitBar.Value < sta * (WaitBar.Maximum / (Header.Connect_Max + 1)) Then
                MainDisp.Close()
            End If

            Dim pst As Short = 141S + 141S * Header.Connect_Max  'パケット１項目時間×項目数
            ' pst allows 141 per slot, so Connect_Max 3 gives 564. Bit &H2000 is set only when the
            ' bar's Maximum exceeds pst and its Value is below pst.
            If (WaitBar.Maximum > pst) And (WaitBar.Value < pst) Then
                RunStat = RunStat Or &H2000
            Else
                RunStat = RunStat And &HDFFFS
            End If

            RunStat = RunStat And &HBFFFS
        Else
            If WaitBar.Value < WaitBar.Maximum - 5 Then
                If (MonStat And &H30S) <> 0 Then
                    RunStat = RunStat Or E_statOPR.SetCancel_ware
                End If
            End If

            Dim pst As Short = 141S + 141S * Header.Connect_Max  'パケット１項目時間×項目数
            If (WaitBar.Maximum > pst) And (WaitBar.Value < pst) Then
                RunStat = RunStat Or &H2000
            Else
                RunStat = RunStat And &HDFFFS
            End If

            RunStat = RunStat And &HBFFFS
        End If

    End Sub
End Class
