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
        If Not tmMain.Enabled AndAlso Not runBusy AndAlso (MonStat And &H400) <> 0 Then
            ' SubDisp_Select stops the run for an input type write: the write goes here, then the run goes on.
            QueuedWrite()
            tmMain.Start()
        Else
            Comchk.ComRD()
        End If
        ' The error message goes when the line answers again.
        If ToolStripStateCom.Text = "OK" Then
            ToolStripStateMsg.Text = ""
            ToolStripStateMsg.BackColor = Color.Transparent
        End If
        If MonState = DOMONITOR AndAlso CommState <> CState.DOREAD1CH Then comTimer.Start()
    End Sub

    ' True while tmMain_Tick runs (it stops tmMain meanwhile).
    Private runBusy As Boolean

    ''' <summary>
    ''' The communication run: carries out the request that the windows leave in CommState, and a
    ''' value queued by Subdisp_set or SubDisp_Select (MonStat &amp;H400).
    ''' </summary>
    Private Sub tmMain_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmMain.Tick
        tmMain.Stop()
        runBusy = True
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
        runBusy = False
        tmMain.Start()
    End Sub

    ''' <summary>
    ''' Checks the line with the settings of the dialog; when no unit answers there, searches the
    ''' ports (SubDisp_WaitDisp, Cancel sets MonStat &amp;H40). Monitoring then starts, and ComRD
    ''' asks for the upload of each unit when it first answers (DOREAD1CH).
    ''' </summary>
    Private Sub LineCheck()
        Timer_SS(0)
        ' The number of units set in the dialog: the channel list follows it.
        Connect_Max = PortPr.MaxNo - 1
        If ReadNo1 > Connect_Max Then Cmb_CH.SelectedIndex = 0
        Do While Cmb_CH.Items.Count > Connect_Max + 1
            Cmb_CH.Items.RemoveAt(Connect_Max + 1)
        Loop
        Do While Cmb_CH.Items.Count <= Connect_Max
            Cmb_CH.Items.Add(Ch_Name(Cmb_CH.Items.Count))
        Loop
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
            ' After a failed search the line takes the configured settings again.
            If ok Then Comchk.Com2OCK()
            Comchk.LoadComSet()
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
        Comchk.ComInfo()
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
                RDFsflg(i) = RDFs._BCxFile
                downloaded_flag(i) = True
            End If
        End If
        notread = False
        RunEnd(i)
    End Sub

    ''' <summary>
    ''' Writes the shown settings of unit i (CH_AllKmkSet: DataRD_copy when copied or loaded, else
    ''' DataRD), which shows a unit's refusal itself, then reads the unit back.
    ''' </summary>
    Private Sub WriteUnit(ByVal i As Short)
        Timer_SS(0)
        ComStat = ComStat And Not (E_statCOM.Comerror_ware Or CST_ERRB6)
        Comchk.Protocol_Update1(i)
        Comchk.CH_AllKmkSet()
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
        ComStat = ComStat And Not (E_statCOM.Comerror_ware Or CST_ERRB6)
        Comchk.Protocol_Update1(SetNo)
        If Comchk.OneKmkSet(SetNo, k, Com_Kmk(k), OCK.Sdt.strData) AndAlso (ComStat And CST_ERRB6) = 0 Then
            MakeDataRD(k, OCK.Sdt.shtData)
        End If
        If errorno > 0 Then
            Comchk.ShowMSGError()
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
    ''' their command item as the setting dialogs do, switching against the lamp that StatusShow
    ''' draws from STATUS2: HOLD item 138, ADV item 140 (a one-shot 1), AUTO/MAN item 139, RUN/STOP
    ''' item 118, OUT/OFF item 119.
    ''' </summary>
    Private Sub CtrlBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles atbut.Click, holdbut.Click, advbut.Click, autobut.Click, runbut.Click, outoffbut.Click
        Dim items() As Short = {33, 138, 140, 139, 118, 119}
        Dim lamps() As Integer = {0, hold_bit, 0, manuauto_bit, run_bit, outoff_bit}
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

#Region "メニュー"

    Private Sub SensorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SensorToolStripMenuItem.Click
        Subdisp_sensor.ShowDialog(Me)
    End Sub

    Private Sub ChannelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChannelToolStripMenuItem.Click
        SubDisp_Name.ShowDialog(Me)
        ' Its Load adds the name boxes: each rename opens a new window.
        SubDisp_Name.Dispose()
    End Sub

    ''' <summary>
    ''' The settings dialog from the running program, beside the enabled main window (its closing
    ''' reads a disabled one as a line failure): MonStat &amp;H80 lets its Cancel return here; after
    ''' OK, which has saved the settings, the line is checked again with them.
    ''' </summary>
    Private Sub CommunicationConditionsTToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommunicationConditionsTToolStripMenuItem.Click
        MonStat = MonStat Or &H80S
        AddHandler SubDisp_Com.FormClosed, AddressOf ComSetClosed
        SubDisp_Com.Show(Me)
    End Sub

    Private Sub ComSetClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        MonStat = MonStat And Not &H80S
        If CType(sender, Form).DialogResult = DialogResult.OK Then CommState = CState.DOINIT
    End Sub

    Private Sub AllChannel_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllChannel_ToolStripMenuItem.Click
        Sub_AllDisp.Show(Me)
    End Sub

    Private Sub Graph_ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Graph_ToolStripMenuItem.Click
        Chart.Show(Me)
    End Sub

    Private Sub CommunincationErrorInformationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommunincationErrorInformationToolStripMenuItem.Click
        Sub_error.Show(Me)
    End Sub

    Private Sub VerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VerToolStripMenuItem.Click
        Sub_about.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The help text shipped beside the program.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpToolStripMenuItem.Click
        MsgBox(IO.File.ReadAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "Help.txt")), MsgBoxStyle.Information, My.Resources.msg017.Split("("c)(0))
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub cominfo_but_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cominfo_but.Click
        comgrb.Visible = True
        comgrb.BringToFront()
        Comchk.ComInfo()
    End Sub

    Private Sub aboutcom_but_Click(ByVal sender As Object, ByVal e As EventArgs) Handles aboutcom_but.Click
        comgrb.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the items of the shown channel that are marked for export (BtnExport): name, value and
    ''' unit as the window shows them.
    ''' </summary>
    Private Sub ExportEToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportEToolStripMenuItem.Click
        Dim fn As String = CsvFile()
        If fn <> "" Then ExportCsv(fn)
    End Sub

    Friend Sub ExportCsv(ByVal fn As String)
        Using w As New IO.StreamWriter(fn, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            w.WriteLine(Ch_Name(ReadNo1))
            For i As Integer = 0 To AdrNo
                If BtnExport(i) Then w.WriteLine(BCSBut(i).Text & "," & BCSText(i).Text & "," & BCSLbl(i).Text)
            Next
        End Using
    End Sub

    Private Function CsvFile() As String
        Using dlg As New SaveFileDialog
            dlg.Filter = "*.csv|*.csv"
            If dlg.ShowDialog(Me) = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Prints the window as one page (MAX_PAGE_COUNT) on the printer chosen in the print dialog,
    ''' taken from the screen once the menu has closed (DoEvents).
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintToolStripMenuItem.Click
        Application.DoEvents()
        Dim r As Rectangle = RectangleToScreen(ClientRectangle)
        prtGamen = New Bitmap(r.Width, r.Height)
        Using g As Graphics = Graphics.FromImage(prtGamen)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
        End Using
        _pageNumber = 0
        Using doc As New Printing.PrintDocument, dlg As New PrintDialog
            AddHandler doc.PrintPage, AddressOf PrintPage
            dlg.Document = doc
            dlg.UseEXDialog = True
            If dlg.ShowDialog(Me) = DialogResult.OK Then doc.Print()
        End Using
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        Dim r As Rectangle = e.MarginBounds
        Dim k As Single = Math.Min(r.Width / prtGamen.Width, r.Height / prtGamen.Height)
        e.Graphics.DrawImage(prtGamen, r.X, r.Y, prtGamen.Width * k, prtGamen.Height * k)
        _pageNumber += 1
        e.HasMorePages = _pageNumber < MAX_PAGE_COUNT
    End Sub

    ''' <summary>
    ''' Logging: Start asks for the CSV file and starts Logging_Timer, which adds the monitored values
    ''' of each connected channel every second; Stop ends it.
    ''' </summary>
    Private Sub mnu_Start_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_Start.Click
        Dim fn As String = CsvFile()
        If fn <> "" Then LogStart(fn)
    End Sub

    Friend Sub LogStart(ByVal fn As String)
        LogFile = fn
        Logging_flg = True
        Logging_Timer.Interval = 1000
        Logging_Timer.Start()
        ToolStripStatusLabel2.BackColor = ONColor
        mnu_Start.Enabled = False
        mnu_Stop.Enabled = True
    End Sub

    Private Sub mnu_Stop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_Stop.Click
        Logging_flg = False
        Logging_Timer.Stop()
        ToolStripStatusLabel2.BackColor = SystemColors.Control
        mnu_Start.Enabled = True
        mnu_Stop.Enabled = False
    End Sub

    Private LogFile As String

    Private Sub Logging_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Logging_Timer.Tick
        Dim t As String = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
        Using w As New IO.StreamWriter(LogFile, True, System.Text.Encoding.GetEncoding("Shift-JIS"))
            For i As Short = 0 To Connect_Max
                If Connectflg(i) Then
                    ' MV2 is shown negative, as the main window shows it.
                    Dim mv2 As String = MakeText2(i, 122, DataRD(i, 121))
                    If mv2 <> "0.0" Then mv2 = "-" & mv2
                    w.WriteLine(t & "," & Ch_Name(i) & "," & MakeText2(i, 120, DataRD(i, 119)) & "," & MakeText2(i, 123, DataRD(i, 122)) _
                                & "," & MakeText2(i, 121, DataRD(i, 120)) & "," & mv2)
                End If
            Next
        End Using
    End Sub

    Private Sub SendingAndReceivingOfTheSettingValueGToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendingAndReceivingOfTheSettingValueGToolStripMenuItem.Click
        formSubDisp_TRS.Show(Me)
    End Sub

    Private Sub UnittounitSettingValueCopyJToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnittounitSettingValueCopyJToolStripMenuItem.Click
        If UnitConnected() Then formSubDisp_Copy.Show(Me)
    End Sub

    Private Sub SettingValueCopyOnTheScreenCToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SettingValueCopyOnTheScreenCToolStripMenuItem.Click
        formSubDisp_File.Show(Me)
    End Sub

    Private Sub UnitYToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnitYToolStripMenuItem.Click
        If UnitConnected() Then formSubDisp_LoadSave1Unit.Show(Me)
    End Sub

    Private Sub UnitsAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnitsAToolStripMenuItem.Click
        formSubDisp_LoadSave95Unit.Show(Me)
    End Sub

    ''' <summary>
    ''' The windows that list the connected channels and select the first: one must be connected.
    ''' </summary>
    Private Function UnitConnected() As Boolean
        If Array.IndexOf(Connectflg, True, 0, Connect_Max + 1) >= 0 Then Return True
        MsgBox(My.Resources.msgbox035, MsgBoxStyle.OkOnly, My.Resources.msg000)
        Return False
    End Function

    ''' <summary>
    ''' File › All Data: every setting of every connected unit is read again.
    ''' </summary>
    Private Sub AllDataAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllDataAToolStripMenuItem.Click
        tmMain.Stop()
        For i As Short = 0 To Connect_Max
            If Connectflg(i) Then ReadUnit(i)
        Next
        tmMain.Start()
    End Sub

#End Region

End Class
