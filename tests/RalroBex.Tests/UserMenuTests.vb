''' <summary>
''' The User menu (send/receive, unit-to-unit copy, copy on screen, save/load) and File › All Data,
''' mostly on item 78 (register 0073, DataRD slot 77).
''' </summary>
<Collection("program")>
Public Class UserMenuTests
    Private ReadOnly run As ProgramRun

    Public Sub New(run As ProgramRun)
        Me.run = run
    End Sub

    ''' <summary>Puts v into register 0073 of unit n over the program's line.</summary>
    Private Shared Sub SetUnit(n As Integer, v As Integer)
        ' The write is sent between Timer_SS(0) and Timer_SS(1), the same bracket
        ' ProgramRun.UnitValue puts around its read.
        Ui.Run(Sub()
                   Header.Timer_SS(0)
                   ' Unit n is addressed as Chr(32 + n); the value is masked to 16 bits and sent
                   ' as four hex digits, so 55 gives 0037 and -1 gives FFFF.
                   Header.Comchk.SendDT(Chr(32 + n), " ", "P", "0073", (v And &HFFFF).ToString("X4"))
                   Header.Timer_SS(1)
               End Sub)
    End Sub

    ''' <summary>
    ''' True when the loaded copy of unit ch holds its values, but the slots a load skips and slot 134,
    ''' which a save stamps with the program's version.
    ''' </summary>
    Private Shared Function Loaded(ch As Integer) As Boolean
        ' Slots 0 to 140 of the loaded copy are compared with the live values, skipping the listed
        ' slots, and LoadflgCH must also be set.
        Return LoadflgCH(ch) AndAlso Enumerable.Range(0, 141).All(Function(k) {118, 119, 120, 121, 123, 126, 127, 134}.Contains(k) OrElse DataRD_copy(ch, k) = DataRD(ch, k))
    End Function

    <Fact>
    Public Sub SendWritesTheShownValuesReceiveReadsTheUnitAndStopEndsTheRun()
        Dim old As String = ""
        Ui.Run(Sub()
                   P.Forms.MainDisp.SendingAndReceivingOfTheSettingValueGToolStripMenuItem.PerformClick()
                   With P.Forms.formSubDisp_TRS
                       ' Channel 1 is chosen and its slot 77 is set to 77 in memory only, so the
                       ' send must carry the shown value to unit 1.
                       .TRS_cmbName.SelectedIndex = 1
                       old = DataRD(1, 77)
                       DataRD(1, 77) = "77"
                       .btnSend.PerformClick()
                       ' Send disables itself while the run lasts and is enabled again at its end;
                       ' the wait uses this as the sign of completion.
                       Assert.False(.btnSend.Enabled)
                       Assert.True(Ui.Wait(Function() .btnSend.Enabled))
                   End With
               End Sub)
        ' Unit 1's register 0073 now holds 77; SetUnit then writes the earlier value back so the
        ' receive can be checked against it.
        Assert.Equal(77, run.UnitValue(1, "0073"))
        SetUnit(1, CInt(old))
        ' Cleared so that the one box expected at the end can only come from the stop and the end.
        Ui.Boxes.Clear()
        Ui.Run(Sub()
                   With P.Forms.formSubDisp_TRS
                       ' A target left on an unconnected channel gives way to the one chosen.
                       nTargetEqNo = 2
                       .btnReci.PerformClick()
                       Assert.True(Ui.Wait(Function() .btnSend.Enabled))
                       ' Receive read the unit back, replacing 77 in memory with the restored
                       ' value.
                       Assert.Equal(old, DataRD(1, 77))
                       ' Stop, answered No, in a send of the same values.
                       Ui.Answer = Windows.Forms.DialogResult.No
                       ' Clicks Stop once it is enabled and no box has come yet, so it fires only
                       ' once. BeginInvoke queues the click on the form's message loop rather than
                       ' running it within the tick.
                       Ui.OnTick = Sub() If .btnSTOP.Enabled AndAlso Ui.Boxes.Count = 0 Then .BeginInvoke(Sub() .btnSTOP.PerformClick())
                       .btnSend.PerformClick()
                       ' The run must end with a box answered No, Send enabled again and Stop
                       ' disabled.
                       Assert.True(Ui.Wait(Function() Ui.Boxes.Count > 0 AndAlso .btnSend.Enabled AndAlso Not .btnSTOP.Enabled))
                       Ui.OnTick = Sub()
                                   End Sub
                       Ui.Answer = Windows.Forms.DialogResult.OK
                       .btnEND.PerformClick()
                   End With
               End Sub)
        ' Exactly one box across the stop and the end, with the text of msgbox125.
        Assert.Equal(RalroBex.My.Resources.msgbox125, Ui.Boxes.Single())
    End Sub

    <Fact>
    Public Sub AllDataThenUnitCopyMakesTheSecondUnitHoldTheFirstOnesValues()
        ' Both units' register 0073 values are kept so they can be restored at the end.
        Dim old0 As Integer = run.UnitValue(0, "0073"), old1 As Integer = run.UnitValue(1, "0073")
        SetUnit(0, 55)
        Ui.Run(Sub()
                   P.Forms.MainDisp.AllDataAToolStripMenuItem.PerformClick()
                   ' All Data has read the units into memory and onto the screen, so unit 0's 55
                   ' is in slot 77 and in its text box.
                   Assert.Equal("55", DataRD(0, 77))
                   Assert.Equal("55", P.Forms.MainDisp.BCSText(77).Text)
                   P.Forms.MainDisp.UnittounitSettingValueCopyJToolStripMenuItem.PerformClick()
                   With P.Forms.formSubDisp_Copy
                       ' Copies unit 0 to channel 1; a full progress bar and 55 in unit 1's slot
                       ' 77 show the copy ran through.
                       .cmbEnd.SelectedIndex = 1
                       .btnStart.PerformClick()
                       Assert.True(Ui.Wait(Function() .btnStart.Enabled))
                       Assert.Equal(.pgrProcess.Maximum, .pgrProcess.Value)
                       Assert.Equal("55", DataRD(1, 77))
                       ' A refusal as ItemWrite records it, met by CH_AllKmkSet in a second copy (the
                       ' stand-in refuses no write): its two boxes are shown once, and the copy ends.
                       Ui.Boxes.Clear()
                       ' The hook acts only while CH_AllKmkSet is on the call stack, so it runs
                       ' during a tick pumped inside that method, and only once, while errorno is
                       ' 0 and no box has come.
                       Ui.OnTick = Sub()
                                       If errorno = 0 AndAlso Ui.Boxes.Count = 0 AndAlso New StackTrace().ToString().Contains("CH_AllKmkSet") Then
                                           errorno = 1 : errorcode(1) = "99" : errorkmkname(1) = "SV"
                                           ComStat = ComStat Or E_statCOM.Comerror_ware
                                       End If
                                   End Sub
                       .btnStart.PerformClick()
                       ' The copy must reset errorno and show exactly two boxes: the item name SV
                       ' with msgbox024, then msgbox122.
                       Assert.True(Ui.Wait(Function() .btnStart.Enabled AndAlso errorno = 0 AndAlso Ui.Boxes.Count = 2))
                       Ui.OnTick = Sub()
                                   End Sub
                       .Close()
                   End With
               End Sub)
        Assert.Equal({"[SV]: " & RalroBex.My.Resources.msgbox024, RalroBex.My.Resources.msgbox122}, Ui.Boxes)
        ' Unit 1 still holds 55 from the first copy; both units and their memory slots are then
        ' put back.
        Assert.Equal(55, run.UnitValue(1, "0073"))
        SetUnit(0, old0)
        SetUnit(1, old1)
        Ui.Run(Sub()
                   DataRD(0, 77) = CStr(old0)
                   DataRD(1, 77) = CStr(old1)
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyOnScreenShowsTheCopyAndSendsNothing()
        Dim old As String = ""
        Ui.Run(Sub()
                   old = DataRD(0, 77)
                   ' 55 goes into unit 0's slot 77 in memory only and is copied on screen to
                   ' channel 1; the original is then restored, so 55 is left only in channel 1's
                   ' copy.
                   DataRD(0, 77) = "55"
                   P.Forms.MainDisp.SettingValueCopyOnTheScreenCToolStripMenuItem.PerformClick()
                   With P.Forms.formSubDisp_File
                       .cmbChEnd.SelectedIndex = 1
                       .btnOK.PerformClick()
                       .Close()
                   End With
                   DataRD(0, 77) = old
                   ' Selecting channel 1 shows its copy rather than its live value.
                   P.Forms.MainDisp.Cmb_CH.SelectedIndex = 1
                   Assert.Equal("55", DataRD_copy(1, 77))
                   Assert.Equal("55", P.Forms.MainDisp.BCSText(77).Text)
               End Sub)
        ' Unit 1's register is compared with unit 0's earlier shown value, so this expects both
        ' units to hold the same 0073 value beforehand; a different value would mean the screen
        ' copy was sent.
        Assert.Equal(CInt(old), run.UnitValue(1, "0073"))
        Ui.Run(Sub()
                   ' All Data reads the units again and clears channel 1's copy flag; channel 0 is
                   ' then selected again.
                   P.Forms.MainDisp.AllDataAToolStripMenuItem.PerformClick()
                   Assert.False(Copytflg(1))
                   P.Forms.MainDisp.Cmb_CH.SelectedIndex = 0
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesBackTheValuesAndThe1UnitLoadRefusesA95UnitFile()
        Dim f1 As String = IO.Path.GetTempFileName(), f95 As String = IO.Path.GetTempFileName(), bad As String = IO.Path.GetTempFileName()
        Ui.Boxes.Clear()
        Ui.Run(Sub()
                   P.Forms.MainDisp.UnitYToolStripMenuItem.PerformClick()
                   P.Forms.formSubDisp_LoadSave1Unit.TRS_cmbName.SelectedIndex = 1
                   ' f1 is a one-unit save of channel 1; f95 is a save in the 95-unit format.
                   Header.SaveFileDT1(f1)
                   Header.SaveFileDT(f95)
                   ' Loading the 95-unit file through the one-unit load is refused with msg114,
                   ' and channel 1 is not marked loaded.
                   Header.ReadFile1(f95)
                   Assert.Equal(RalroBex.My.Resources.msg114, Ui.Boxes.Last())
                   Assert.False(LoadflgCH(1))
                   Header.ReadFile1(f1)
                   Assert.True(Loaded(1))
                   P.Forms.formSubDisp_LoadSave1Unit.Close()
                   P.Forms.MainDisp.UnitsAToolStripMenuItem.PerformClick()
                   ' The 95-unit load of f95 fills the copies of both channels.
                   Header.ReadFile95(f95)
                   Assert.True(Loaded(0) AndAlso Loaded(1))
                   ' Files too short to load leave what was loaded.
                   File.WriteAllText(bad, "1,2,3")
                   Assert.False(Header.ReadFile1(bad))
                   File.WriteAllText(bad, String.Join(",", Enumerable.Repeat("0", 250)))
                   Assert.False(Header.ReadFile95(bad))
                   Assert.True(Loaded(0) AndAlso Loaded(1))
                   P.Forms.formSubDisp_LoadSave95Unit.Close()
                   ' All Data reads the units again after the loads.
                   P.Forms.MainDisp.AllDataAToolStripMenuItem.PerformClick()
               End Sub)
        File.Delete(f1)
        File.Delete(f95)
        File.Delete(bad)
    End Sub
End Class
