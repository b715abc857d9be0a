''' <summary>
''' Lets the user pick one connected channel and start a single-channel write or read by setting
''' shared state, chiefly CommState, that other code acts on. The list is filled from Connectflg and
''' Ch_Name at load, and each button press maps the chosen name back to nTargetEqNo before acting.
''' Starting a run locks the controls and sets MonStat bit 16 or 32, and tmRefresh unlocks them once
''' both bits are clear. Stopping or closing during a write asks for confirmation and signals
''' cancellation through RunStat and _bEndFlag.
''' </summary>
Public Class formSubDisp_TRS

    Private Sub formSubDisp_TRS_init()
        Me.Text = My.Resources.SubDisp_TRS_000_formSubDisp_TRS
        Label1.Text = My.Resources.SubDisp_TRS_005_Label1
        btnSend.Text = My.Resources.SubDisp_TRS_003_btnSend
        btnReci.Text = My.Resources.SubDisp_TRS_002_btnReci
        btnSTOP.Text = My.Resources.SubDisp_TRS_004_btnSTOP
        btnEND.Text = My.Resources.SubDisp_TRS_001_btnEND
        Me.Location = New Point(MainDisp.Location.X + MainDisp.Width - 550, MainDisp.Location.Y + MainDisp.Height - 200)
        Dim xi As Integer
        '-------------------------------------- 2015.06.16
        TRS_cmbName.Items.Clear()
        ' The loop runs to Connect_Max inclusive and lists only connected channels, so a list
        ' index need not equal a channel number; the choice is resolved by name later.
        For xi = 0 To Connect_Max
            If Connectflg(xi) Then
                TRS_cmbName.Items.Add(Ch_Name(xi))
            End If
        Next
        ' Keeps the current target selected if it is connected, else falls back to the first
        ' entry; an empty list leaves nothing selected.
        If Connectflg(nTargetEqNo) Then
            TRS_cmbName.SelectedIndex = TRS_cmbName.Items.IndexOf(Ch_Name(nTargetEqNo))
        ElseIf TRS_cmbName.Items.Count > 0 Then
            TRS_cmbName.SelectedIndex = 0
        End If

    End Sub
    ' 1ch書込
    Private Sub WriteToCHx()
        ' Works on nTargetEqNo, which btnSend_Click refreshes from the list just before calling.
        Dim xi As Short = nTargetEqNo
        Dim flg As Boolean = False
        '============================================================
        '   遠隔モードチェック（制御権表示中はチェックしない）
        '============================================================
        If Connectflg(xi) = False Then
            MsgBox(My.Resources.msgbox030, MsgBoxStyle.Exclamation, My.Resources.msg000)
            '<msgbox030> 通信が切断されています。　書込を中止しますか？
            Exit Sub
        End If
        ' With OckStat bit 64 set, the write quits without any message.
        If (OckStat And 64) <> 0 Then ' 2016.09.16
            Exit Sub
        End If
        '============================================================
        'ステータスチェック
        '============================================================
        If (STATUS(xi) And AT_bit) <> 0 Then
            ' With AT_bit set, ATS_bit picks the busy-communicating message; otherwise the message
            ' depends on whether OCK.PID equals Ecst._PID.
            If (STATUS(xi) And ATS_bit) <> 0 Then
                MsgBox(Ch_Name(xi) & " " & My.Resources.msgbox114, MsgBoxStyle.OkOnly, My.Resources.msg000)
                '<msgbox111> が通信中です。
            Else
                If OCK.PID = Ecst._PID Then
                    MsgBox(Ch_Name(xi) & " " & My.Resources.msgbox007, MsgBoxStyle.OkOnly, My.Resources.msg000)
                    '<msgbox007> オートチューニングを中止してください。
                Else
                    MsgBox(Ch_Name(xi) & " " & My.Resources.msgbox113, MsgBoxStyle.OkOnly, My.Resources.msg000)
                    '<msgbox113> がオートチューニング中です。
                End If
            End If
            flg = True
        End If
        'エラーチェック(Record Initialize not yet execute)
        If (STATUS2(xi) And 4096) <> 0 Then
            MsgBox(Ch_Name(xi) & " " & My.Resources.msgbox123, MsgBoxStyle.OkOnly, My.Resources.msg000)
            '<msgbox124> Record Initializeコマンドが実行されていません
            flg = True
        End If
        ' flg gathers both blocking checks so each applicable message shows before the single
        ' exit.
        If flg = True Then
            Exit Sub
        End If
        '============================================================
        '   設定値書込中かチェック
        '============================================================
        If (MonStat And 8) <> 0 Then ' 設定値書込中
            ' Bit 32 here and bit 16 from a read make up the &H30 mask that tmRefresh watches; the
            ' controls stay locked until both are clear.
            MonStat = MonStat Or 32
            MonStat2 = MonStat2 Or 64
            OckStat = OckStat Or 128
            ' Marks the channel so that btnSTOP and FormClosing ask before stopping this write.
            download_flag(nTargetEqNo) = True ' 2016.01.15
            KmkSet = 0
            CommState = CState.DOWRITE1CH
            btnSTOP.Enabled = True
            TRS_cmbName.Enabled = False
            btnSend.Enabled = False
            btnReci.Enabled = False
            btnEND.Enabled = False
        Else  '        設定値書込でない
            ' Without MonStat bit 8 no write run starts, and the controls stay enabled.
            CommState = CState.DOONLINE
        End If

    End Sub

    ''' <summary>
    ''' Compares against every channel name, connected or not; if names repeat, the last match wins,
    ''' and with no match nTargetEqNo keeps its old value.
    ''' </summary>
    Private Sub cmbBox_SelectedIndexChangedCore()
        Dim xi As Integer
        For xi = 0 To Connect_Max
            If TRS_cmbName.Text = Ch_Name(xi) Then
                nTargetEqNo = xi   ' 目標サーモＮＯ(0=1ch)
            End If
        Next
    End Sub

    Private Sub formSubDisp_TRS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call formSubDisp_TRS_init()
        tmRefresh.Start()
    End Sub

    ''' <summary>
    ''' The controls stay locked while a read or write run goes on (MonStat &amp;H30) and come back
    ''' when it ends.
    ''' </summary>
    Private Sub tmRefresh_Tick(sender As Object, e As EventArgs) Handles tmRefresh.Tick
        ' Acts only while something is locked (btnSTOP enabled or btnEND disabled); for example,
        ' MonStat 16 keeps the controls locked, while 0 or 8 unlocks them.
        If (MonStat And &H30) = 0 AndAlso (btnSTOP.Enabled OrElse Not btnEND.Enabled) Then
            TRS_cmbName.Enabled = True
            btnSend.Enabled = True
            btnReci.Enabled = True
            btnEND.Enabled = True
            btnSTOP.Enabled = False
        End If
    End Sub

    Private Sub btnEND_Click(sender As Object, e As EventArgs) Handles btnEND.Click
        Me.Close()
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        If copy1 Then
            copy1 = False
        End If
        Call cmbBox_SelectedIndexChangedCore()
        Call WriteToCHx()
    End Sub

    Private Sub TRS_cmbName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TRS_cmbName.SelectedIndexChanged
    End Sub

    Private Sub btnReci_Click(sender As Object, e As EventArgs) Handles btnReci.Click
        ' The target is taken from the list before it is checked.
        Call cmbBox_SelectedIndexChangedCore()
        If Not Connectflg(nTargetEqNo) Then
            MsgBox(My.Resources.msgbox035, MsgBoxStyle.Exclamation, My.Resources.msg000)
            '<msgbox035> 通信が切断されています。　読込を中止しますか？
            Exit Sub
        End If
        If notread Then
            notread = False
        End If
        If copy1 Then
            copy1 = False
        End If
        ' Unlike a write, a read leaves btnSTOP disabled and download_flag untouched, so it cannot
        ' be stopped from this window.
        CommState = CState.DOREAD1CH
        KmkSet = 0
        MonStat = MonStat Or 16 'OK torisime 2016.08.25 Without: 10 Column
        MonStat2 = MonStat2 Or 64 'OK torisime 2016.08.25 Without: 11 Column

        TRS_cmbName.Enabled = False
        btnSend.Enabled = False
        btnReci.Enabled = False
        btnEND.Enabled = False
    End Sub

    Private Sub btnSTOP_Click(sender As Object, e As EventArgs) Handles btnSTOP.Click
        Dim rtc As String = "YES"       ' ダウンロード中止のMsgBox

        ' The flag is cleared before asking, so a second press does nothing; both answers set
        ' SetCancel_ware and _bEndFlag.
        If download_flag(nTargetEqNo) = True Then ' 2016.01.15
            download_flag(nTargetEqNo) = False
            rtc = MsgBox(My.Resources.msgbox125, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Resources.msg000)
            '<msgbox125> 停止しても宜しいですか?
            If rtc = vbYes Then
                ' Yes also sets MonStat bit 16, so the controls stay locked until tmRefresh sees
                ' &H30 clear.
                RunStat = RunStat Or E_statOPR.SetCancel_ware
                MonStat = MonStat Or 16
                _bEndFlag = True
            Else
                RunStat = RunStat Or E_statOPR.SetCancel_ware
                _bEndFlag = True
                ' No re-enables the controls at once, without waiting for the timer.
                TRS_cmbName.Enabled = True
                btnSend.Enabled = True
                btnReci.Enabled = True
                btnEND.Enabled = True
            End If
        End If
    End Sub

    Private Sub formSubDisp_TRS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim rtc As String = "YES"       ' ダウンロード中止のMsgBox

        ' Asks only when a write is flagged and SetCancel_ware is already set in RunStat; either
        ' answer sets _bEndFlag, and the close is never cancelled.
        If download_flag(nTargetEqNo) = True Then ' 2016.01.15
            If (RunStat And E_statOPR.SetCancel_ware) <> 0 Then
                rtc = MsgBox(My.Resources.msgbox125, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Resources.msg000)
                If rtc = vbYes Then
                    MonStat = MonStat Or 16
                    _bEndFlag = True
                Else
                    _bEndFlag = True
                End If
            End If
        End If
    End Sub
End Class
