Partial Public Class MainDisp

#Region "通信処理"

    Private Sub MainDisp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        comgrb.Visible = False
        ' Elapsed is handled on this form's thread, because ComRD writes to the status strip.
        comTimer.Interval = 100
        comTimer.AutoReset = False
        comTimer.SynchronizingObject = Me
        AddHandler comTimer.Elapsed, AddressOf comTimer_Elapsed
        CommState = CState.DOINIT
        tmMain.Start()
        tm2s.Start()
        SD_tm2s.Start()
    End Sub

    ''' <summary>
    ''' One monitoring exchange (ComRD). The timer is started again only while monitoring runs
    ''' (Timer_SS(1) sets MonState 0), so slow exchanges do not pile up.
    ''' </summary>
    Private Sub comTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Comchk.ComRD()
        If MonState = 0 Then comTimer.Start()
    End Sub

    ''' <summary>
    ''' The communication run: carries out the request that the windows leave in CommState, and a
    ''' value queued by Subdisp_set or SubDisp_Select (MonStat &amp;H400).
    ''' </summary>
    Private Sub tmMain_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmMain.Tick
        tmMain.Stop()
        Select Case CommState
            Case CState.DOINIT
                LineCheck()
            Case CState.DOREAD1CH
                ReadUnit(nTargetEqNo)
            Case CState.DOWRITE1CH
                WriteUnit(nTargetEqNo)
            Case CState.DOONLINE
                MonStat = MonStat Or 8
                CommState = CState.DOCHECK
                Timer_SS(1)
            Case CState.DOSHOW
                CommState = CState.DOCHECK
                ChannelShow()
        End Select
        If (MonStat And &H400) <> 0 Then QueuedWrite()
        tmMain.Start()
    End Sub

    ''' <summary>
    ''' Checks the line with the settings of the dialog; when no unit answers there, searches the
    ''' ports (SubDisp_WaitDisp, Cancel sets MonStat &amp;H40). Monitoring then starts, and ComRD
    ''' asks for the upload of each unit when it first answers (DOREAD1CH).
    ''' </summary>
    Private Sub LineCheck()
        Timer_SS(0)
        MonStat = MonStat And Not &H48S
        CommState = CState.DOPORT
        GrBox_ComState.Visible = True
        GrBox_ComState.BringToFront()
        Comchk.LoadComSet()
        Comchk.Protocol_Update1(0)
        Dim ok As Boolean = Comchk.SetComChk()
        If Not ok AndAlso Not Demo_Flg Then
            SubDisp_WaitDisp.Show(Me)
            ok = Comchk.ComChk_NonC5() OrElse ((MonStat And &H40) = 0 AndAlso Comchk.ComChk_C5())
            SubDisp_WaitDisp.Close()
            If ok Then
                Comchk.Com2OCK()
                Comchk.LoadComSet()
            End If
            Comchk.Protocol_Update1(0)
        End If
        GrBox_ComState.Visible = False
        For i As Integer = 0 To Connect_Max
            Connectflg(i) = Demo_Flg
            kidou1kai(i) = Demo_Flg
            RDFsflg(i) = If(Demo_Flg, 2, RDFsflg(i))
        Next
        If ok OrElse Demo_Flg Then
            Comchk.OptionChk()
        Else
            ToolStripStateCom.Text = "NG"
            ToolStripStateCom.BackColor = Color.Red
            ToolStripStateMsg.Text = My.Resources.msgbox024
            ToolStripStateMsg.BackColor = Color.Red
        End If
        CommState = CState.DOCHECK
        MonStat = MonStat Or 8
        ChannelShow()
        Timer_SS(1)
    End Sub

    ''' <summary>
    ''' Uploads every setting of unit i into DataRD (alldataread_block, copyblocktodataRD) with
    ''' Subdisp_Wait showing the progress, unless the channel shows loaded or copied data that must
    ''' not be overwritten (notread).
    ''' </summary>
    Private Sub ReadUnit(ByVal i As Short)
        Timer_SS(0)
        If Not notread Then
            Comchk.Protocol_Update1(i)
            loading_error = False
            MonStat = MonStat Or &H10
            Enabled = False
            Subdisp_Wait.WaitBar.Maximum = 14
            Subdisp_Wait.Show(Me)
            Comchk.alldataread_block(i)
            Subdisp_Wait.Close()
            Enabled = True
            If Not loading_error Then
                Comchk.copyblocktodataRD(i)
                Copytflg(i) = False
                LoadflgCH(i) = False
                RDFsflg(i) = 2
                downloaded_flag(i) = True
            End If
        End If
        notread = False
        RunEnd(i)
    End Sub

    ''' <summary>
    ''' Writes the shown settings of unit i (CH_AllKmkSet: DataRD_copy when copied or loaded, else
    ''' DataRD), shows a unit's refusal, then reads the unit back.
    ''' </summary>
    Private Sub WriteUnit(ByVal i As Short)
        Timer_SS(0)
        ComStat = ComStat And Not &H240S
        Comchk.Protocol_Update1(i)
        Comchk.CH_AllKmkSet()
        If errorno > 0 Then
            Comchk.ShowMSGError()
            resetcom_errormemory()
        End If
        ReadUnit(i)
    End Sub

    ''' <summary>
    ''' The end of a read or write run: the flags of the run are cleared, the shown channel is
    ''' drawn again and the window that asked gets its controls back.
    ''' </summary>
    Private Sub RunEnd(ByVal i As Short)
        MonStat = MonStat And Not &H30S
        MonStat2 = MonStat2 And Not &H40S
        OckStat = OckStat And Not &H80S
        download_flag(i) = False
        CommState = CState.DOCHECK
        If i = ReadNo1 Then ChannelShow()
        With formSubDisp_Copy
            .cmbOgirin.Enabled = True
            .cmbEnd.Enabled = True
            .btnStart.Enabled = True
            .btnStop.Enabled = False
        End With
        Timer_SS(1)
    End Sub

    ''' <summary>
    ''' Sends the value queued by Subdisp_set / SubDisp_Select (OCK.Sdt.shtKmk, strData) to the
    ''' unit SetNo; OneKmkSet reads it back, and a unit's refusal is shown with the code's message.
    ''' </summary>
    Private Sub QueuedWrite()
        Dim k As Short = OCK.Sdt.shtKmk
        MonStat = MonStat And Not &H1E00S
        Timer_SS(0)
        ComStat = ComStat And Not &H240S
        Comchk.Protocol_Update1(SetNo)
        If Comchk.OneKmkSet(SetNo, k, Com_Kmk(k), OCK.Sdt.strData) AndAlso (ComStat And &H40) = 0 Then
            MakeDataRD(k, OCK.Sdt.shtData)
        End If
        If errorno > 0 Then
            Comchk.ShowMSGError()
            resetcom_errormemory()
        End If
        ChannelShow()
        Timer_SS(1)
    End Sub

    Private Sub BtnComState_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnComState.Click
        MonStat = MonStat Or &H40S
    End Sub

    Private Sub tm2s_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tm2s.Tick
        StatusShow(ReadNo1)
    End Sub

    ''' <summary>
    ''' The alarm check of each channel that has answered since the line check.
    ''' </summary>
    Private Sub SD_tm2s_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SD_tm2s.Tick
        If (MonStat And 8) = 0 Then Exit Sub
        For i As Integer = 0 To Connect_Max
            If kidou1kai(i) Then Sub_error.AlarmChk(i)
        Next
    End Sub

#End Region

#Region "操作ボタン"

    ''' <summary>
    ''' The control buttons (Tag 0-5). AT is the item button of item 33. The others queue a write of
    ''' their operation item as the setting dialogs do, switching against the lamp that StatusShow
    ''' draws from STATUS2: HOLD item 119, ADV item 118 (a one-shot command 1), AUTO/MAN item 139,
    ''' RUN/STOP item 108, OUT/OFF item 47.
    ''' </summary>
    Private Sub CtrlBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles atbut.Click, holdbut.Click, advbut.Click, autobut.Click, runbut.Click, outoffbut.Click
        Dim items() As Short = {33, 119, 118, 139, 108, 47}
        Dim lamps() As Integer = {0, &H4000, 0, &H400, &H1000, &H200}
        Dim tg As Integer = CInt(CType(sender, Button).Tag)
        If tg = 0 Then
            BCSButton_Click(BCSBut(32), e)
            Exit Sub
        End If
        If onlining_error(ReadNo1) Then
            MsgBox(My.Resources.msgbox061, , My.Resources.msg000)
            Exit Sub
        End If
        SetNo = ReadNo1
        Dim v As Short = If(tg = 2 OrElse (STATUS2(ReadNo1) And lamps(tg)) = 0, 1S, 0S)
        OCK.Sdt.shtKmk = items(tg)
        OCK.Sdt.shtData = v
        OCK.Sdt.strData = Microsoft.VisualBasic.Right("0000" & Hex(v), 4)
        MonStat = MonStat Or &H400S
        If (MonStat And &H8) <> 0 Then
            MonStat = (MonStat And &HFFFFE7FF) Or &H200S
        Else
            MonStat = MonStat Or &H1800S
        End If
    End Sub

    ''' <summary>
    ''' The tabs are owner-drawn (DrawMode OwnerDrawFixed): each caption is the text MainDisp_init
    ''' gives its page.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles TabControl1.DrawItem
        e.DrawBackground()
        TextRenderer.DrawText(e.Graphics, TabControl1.TabPages(e.Index).Text, e.Font, e.Bounds, e.ForeColor)
    End Sub

#End Region

End Class
