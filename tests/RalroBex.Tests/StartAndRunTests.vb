
''' <summary>The start (issue: the program starts) and the communication run.</summary>
<Collection("program")>
Public Class StartAndRunTests
    Private ReadOnly run As ProgramRun

    Public Sub New(run As ProgramRun)
        Me.run = run
    End Sub

    <Fact>
    Public Sub StartShowsMainWindowWithNamesAndItemTable()
        Ui.Run(Sub()
                   Assert.True(P.Forms.MainDisp.Visible)
                   ' Two channels with default names, matching the two units ProgramRun sets.
                   Assert.Equal({"No.00", "No.01"}, P.Forms.MainDisp.Cmb_CH.Items.Cast(Of String))
                   ' Item table and status bar after start: entry 120 maps to register 0100, the
                   ' largest Com_Wrn entry is 142, and the line is COM1 at 9600.
                   Assert.Equal("0100", Com_Kmk(120))
                   Assert.Equal(142, Com_Wrn.Max())
                   Assert.Equal({"COM1", "9600"}, {P.Forms.MainDisp.ToolStripStatuscom.Text, P.Forms.MainDisp.ToolStripStatusspeed.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub StartUploadsAndMonitorsEachUnit()
        Ui.Run(Sub()
                   ' Slot 72 holds register 006E, which the start file sets to 1370 on both units;
                   ' it is checked without waiting, so it must already be in place after start.
                   Assert.Equal({"1370", "1370"}, {DataRD(0, 72), DataRD(1, 72)})
                   ' Slot 119 holds register 0100 (253 on unit 0, 180 on unit 1), and the
                   ' set-value box shows unit 0's register 0103 of 300; both are filled by
                   ' monitoring, hence the waits.
                   Assert.True(Ui.Wait(Function() DataRD(0, 119) = "253" AndAlso DataRD(1, 119) = "180"))
                   Assert.True(Ui.Wait(Function() P.Forms.MainDisp.svtxb.Text = "300"))
                   ' The block read in the item-103 sweep does not land in item 103 (register 00E5, 0).
                   Assert.False(Ui.Wait(Function() DataRD(0, 102) <> "0", 3000), DataRD(0, 102))
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusalWithAnUnlistedCodeIsNoSuccess()
        Ui.Run(Sub()
                   Dim p As Integer = BCSPort.SelectProtocol
                   ' Each pair is a protocol number and a refusal reply framed for that protocol;
                   ' ComErrMk must turn each into 99 rather than success.
                   For Each r In {(0, ChrW(21) & "!7AE" & ChrW(3)), (2, ":01830478" & vbCrLf), (3, ChrW(1) & ChrW(&H83) & ChrW(4) & ChrW(0) & ChrW(0))}
                       BCSPort.SelectProtocol = r.Item1
                       Assert.Equal(99, Header.Comchk.ComErrMk(r.Item2))
                   Next
                   ' The protocol is put back so monitoring goes on with the fixture's setting.
                   BCSPort.SelectProtocol = p
               End Sub)
    End Sub

    <Fact>
    Public Sub QueuedWriteReachesTheUnit()
        Ui.Run(Sub()
                   ' Queues a write of -100 to item 74 on unit 0; FF9C is -100 as a 16-bit hex
                   ' word (65536 - 100 = 65436 = FF9C).
                   SetNo = 0
                   OCK.Sdt.shtKmk = "74"
                   OCK.Sdt.shtData = "-100"
                   OCK.Sdt.strData = "FF9C"
                   ' Setting bits 600 hands the write to the monitoring loop; the test then waits
                   ' for bit 400 to go to 0 and for slot 73 to read -100.
                   MonStat = MonStat Or &H600S
                   Assert.True(Ui.Wait(Function() (MonStat And &H400) = 0 AndAlso DataRD(0, 73) = "-100"))
               End Sub)
        ' Read back from register 006F over the line, so the value must have reached the unit and
        ' not only memory.
        Assert.Equal(-100, run.UnitValue(0, "006F"))
    End Sub

    <Fact>
    Public Sub NoAnswerLeavesTheErrorStateAndRunsOn()
        Ui.Run(Sub()
                   Dim port As String = PortPr.Port
                   ' No unit answers on COM9, so initialising there must fail.
                   PortPr.Port = "COM9"
                   ' The search of the other ports that follows is stopped with its Cancel.
                   Ui.OnTick = Sub() If P.Forms.SubDisp_WaitDisp.Visible Then P.Forms.SubDisp_WaitDisp.Cmd_Cancel.PerformClick()
                   ' DOINIT restarts the connection; it must end in DOCHECK with NG shown,
                   ' msgbox024 as the message, and the port left on COM9.
                   CommState = CState.DOINIT
                   Assert.True(Ui.Wait(Function() CommState = CState.DOCHECK AndAlso P.Forms.MainDisp.ToolStripStateCom.Text = "NG"), $"{CommState} {P.Forms.MainDisp.ToolStripStateCom.Text} {MonStat}")
                   Assert.Equal(RalroBex.My.Resources.msgbox024, P.Forms.MainDisp.ToolStripStateMsg.Text)
                   Assert.Equal({"COM9", "COM9"}, {BCSPort.Port, P.Forms.MainDisp.ToolStripStatuscom.Text})
                   Ui.OnTick = Sub()
                               End Sub
                   ' With the port restored, a second DOINIT must bring both units back and clear
                   ' the message.
                   PortPr.Port = port
                   CommState = CState.DOINIT
                   Assert.True(Ui.Wait(Function() downloaded_flag(0) AndAlso downloaded_flag(1) AndAlso CommState = CState.DOCHECK AndAlso Connectflg(1) AndAlso P.Forms.MainDisp.ToolStripStateMsg.Text = ""), $"{CommState} {downloaded_flag(0)} {downloaded_flag(1)} {Connectflg(1)} {MonStat}")
               End Sub)
    End Sub

    <Fact>
    Public Sub LineThatFailsAndComesBackIsMonitoredAgain()
        Dim lost As Func(Of Boolean) = Function() Directory.GetFiles(IO.Path.Combine(RalroBex.My.MyProject.Application.Info.DirectoryPath, "History")).Any(Function(f) File.ReadAllText(f).Contains(RalroBex.My.Resources.Subalarm_msg070))
        ' Killing socat removes the line; both connect flags must drop and the history must record
        ' Subalarm_msg070.
        run.Line.Stop()
        Ui.Run(Sub() Assert.True(Ui.Wait(Function() Not Connectflg(0) AndAlso Not Connectflg(1) AndAlso lost())))
        ' Start restores the start values, so unit 1's slot 119 must read 180 again once
        ' monitoring resumes.
        run.Line.Start()
        Ui.Run(Sub() Assert.True(Ui.Wait(Function() Connectflg(0) AndAlso Connectflg(1) AndAlso DataRD(1, 119) = "180")))
    End Sub

    <Fact>
    Public Sub NumberOfUnitsFromTheMenuIsListedAndMonitoredAtOnce()
        ' n = 1 first cuts the fixture's 2 units to 1, then n = 2 restores them; before each pass
        ' the stored MaxNo is the other count, 3 - n (2, then 1).
        For Each n As Integer In {1, 2}
            Ui.Run(Sub()
                       P.Forms.MainDisp.CommunicationConditionsTToolStripMenuItem.PerformClick()
                       P.Forms.SubDisp_Com.numMaxConnect.Value = n
                       ' Cancel in the confirmation keeps the dialog open with nothing saved.
                       Ui.Answer = DialogResult.Cancel
                       P.Forms.SubDisp_Com.BtnOk.PerformClick()
                       Ui.Answer = DialogResult.OK
                       ' After Cancel the dialog must still be open, with MaxNo unchanged both in
                       ' memory and in the stored settings.
                       Assert.True(P.Forms.SubDisp_Com.Visible AndAlso PortPr.MaxNo = 3 - n AndAlso GetSetting(REGNAME1, "SWM-BCx201M", "MaxNo") = CStr(3 - n))
                       P.Forms.SubDisp_Com.BtnOk.PerformClick()
                       Assert.True(Ui.Wait(Function() P.Forms.MainDisp.Cmb_CH.Items.Count = n AndAlso Connectflg(n - 1) AndAlso (MonStat And &H10) = 0), $"{P.Forms.MainDisp.Cmb_CH.Items.Count} {Connectflg(0)} {Connectflg(1)} {CommState} {MonStat} {Ui.Boxes.LastOrDefault()}")
                       Dim polled As New HashSet(Of Integer)
                       ' ReadNo0 is sampled on each tick for 2 s; the set of polled units must be
                       ' exactly 0 to n - 1, so a removed unit is no longer polled and an added
                       ' one is polled at once.
                       Ui.OnTick = Sub() polled.Add(ReadNo0)
                       Ui.Wait(Function() False, 2000)
                       Ui.OnTick = Sub()
                                   End Sub
                       Assert.Equal(Enumerable.Range(0, n), polled.OrderBy(Function(u) u))
                   End Sub)
        Next
    End Sub
End Class
