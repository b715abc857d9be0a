''' <summary>The main window: item buttons, keypad, option list, control buttons, channel switch.</summary>
<Collection("program")>
Public Class MainWindowTests
    ''' <summary>
    ''' The shared run of the program and its simulated units; every test class in the "program"
    ''' collection gets the same one, so unit memory and program state carry over from one test to
    ''' the next.
    ''' </summary>
    Private ReadOnly run As ProgramRun

    Public Sub New(run As ProgramRun)
        Me.run = run
    End Sub

    ''' <summary>Types v on the keypad of item 1 (the SV button) and presses OK; False when refused (the keypad stays open).</summary>
    Private Shared Function Keypad(v As String) As Boolean
        ' Channel 0 is selected first, so the keypad of button 0 always writes to unit 0.
        P.Forms.MainDisp.Cmb_CH.SelectedIndex = 0
        P.Forms.MainDisp.BCSBut(0).PerformClick()
        With P.Forms.Subdisp_set
            .ActiveControl = .txtSetDisp
            .txtSetDisp.Text = v
            ' Modified is set by hand because setting Text alone does not mark the box as edited
            ' by the user, and ValidateChildren then runs the keypad's range check on v.
            .txtSetDisp.Modified = True
            If Not .ValidateChildren() Then Return False
            .cmdOk.PerformClick()
        End With
        ' Success needs both a clear &H400 bit in MonStat and column 1 of channel 0 reading back
        ' v, so a write that was sent but never read back still fails.
        Return Ui.Wait(Function() (MonStat And &H400) = 0 AndAlso DataRD(0, 1) = v)
    End Function

    <Fact>
    Public Sub KeypadValueReachesTheUnitAndOutOfRangeIsRefused()
        ' Item 1000 of unit 0 is the register behind the keypad of button 0: 250 typed arrives as
        ' 250.
        Ui.Run(Sub() Assert.True(Keypad("250")))
        Assert.Equal(250, run.UnitValue(0, "1000"))
        Ui.Boxes.Clear()
        Ui.Run(Sub()
                   ' 2000 is refused before anything is sent, and bit &H400 stays clear.
                   Assert.False(Keypad("2000"))
                   Assert.Equal(0, MonStat And &H400)
                   ' CE, then a new number on the keypad's own keys.
                   With P.Forms.Subdisp_set
                       ' CE empties the box; the digit keys 2, 6, 0 then build "260".
                       For Each key As Button In {.cmdCe, .cmd2, .cmd6, .cmd0}
                           key.PerformClick()
                       Next
                       Assert.Equal("260", .txtSetDisp.Text)
                       Assert.True(.ValidateChildren())
                       .cmdOk.PerformClick()
                   End With
                   Assert.True(Ui.Wait(Function() (MonStat And &H400) = 0 AndAlso DataRD(0, 1) = "260"))
               End Sub)
        ' However many times it was shown, the refusal shows only one message, msgbox006.
        Assert.Equal(RalroBex.My.Resources.msgbox006, Ui.Boxes.Distinct().Single())
        Assert.Equal(260, run.UnitValue(0, "1000"))
        ' Refusals as OneKmkSet records them (the stand-in refuses no write): code 99 has no text in
        ' errorlist and shows the communication error, code 3 its own; the write goes on.
        Ui.Boxes.Clear()
        Ui.Run(Sub()
                   errorno = 2
                   errorcode(1) = "99" : errorcode(2) = "3"
                   errorkmkname(1) = "SV" : errorkmkname(2) = "SV"
                   Assert.True(Keypad("456"))
               End Sub)
        Assert.Equal({"[SV]: " & RalroBex.My.Resources.msgbox024, RalroBex.My.Resources.msgbox122, "[SV]: " & RalroBex.My.Resources.msg084, RalroBex.My.Resources.msgbox122}, Ui.Boxes)
        Assert.Equal(456, run.UnitValue(0, "1000"))
    End Sub

    <Fact>
    Public Sub OptionThroughSelectionReachesTheUnit()
        ' Writing 1 and then 0 changes item 00E0 each time and leaves the unit at 0 for later
        ' tests.
        For Each v In {1, 0}
            Ui.Run(Sub()
                       Dim m As MainDisp = P.Forms.MainDisp
                       ' progset is private, so reflection calls it with proglbl as sender, as a
                       ' click on that label would.
                       m.GetType().GetMethod("progset", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, {m.proglbl, EventArgs.Empty})
                       With P.Forms.SubDisp_Select
                           .MyOpt(v).Checked = True
                           ' Setting Checked does not move focus, so Validated never fires by
                           ' itself; calling the handler records the choice before OK.
                           .OptButton_Validated(.MyOpt(v), Nothing)
                           .BtnOK.PerformClick()
                       End With
                       Assert.True(Ui.Wait(Function() (MonStat And &H400) = 0 AndAlso DataRD(0, 101) = CStr(v)))
                   End Sub)
            Assert.Equal(v, run.UnitValue(0, "00E0"))
        Next
    End Sub

    <Fact>
    Public Sub SelectionOfSixteenOptionsShowsThemAll()
        Ui.Run(Sub()
                   P.Forms.MainDisp.Cmb_CH.SelectedIndex = 0
                   ' BCSBut(60) sits in a container on its tab page, so Parent.Parent is the page
                   ' to select.
                   P.Forms.MainDisp.TabControl1.SelectedTab = P.Forms.MainDisp.BCSBut(60).Parent.Parent
                   P.Forms.MainDisp.BCSBut(60).PerformClick()
                   With P.Forms.SubDisp_Select
                       Assert.Equal(16, .MyOpt.Length)
                       ' Each of the 16 options must end inside the group box, so none is cut off.
                       Assert.All(.MyOpt, Sub(o) Assert.True(o.Bottom <= .GrBoxName.Height))
                       .BtnCancel.PerformClick()
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub JoinedSpanRangeEndsAtTheLowerLowLimit()
        Ui.Run(Sub()
                   ' Values saved here are put back at the end, since the state is shared with the
                   ' other tests.
                   Dim pid = OCK.PID, op As Short = OPUSE(0), k() As Integer = {39, 40, 49, 51, 52}
                   Dim cp() As String = k.Select(Function(i) DataRD_copy(0, i)).ToArray()
                   SetNo = 0
                   OPUSE(0) = op Or &H100S
                   OCK.PID = Ecst._NonCmd
                   For j As Integer = 0 To 4
                       DataRD_copy(0, k(j)) = {"1000", "-500", "1", "100", "200"}(j)
                   Next
                   ' With bit &H100 of OPUSE set, item 103 shows its range as the low limit (item
                   ' 41, -500), msg038, then the high limit (item 40, 1000), each to one decimal.
                   Assert.Equal(Format(CSng(MakeText(41, -500)), "0.0") & " " & RalroBex.My.Resources.msg038 & " " & Format(CSng(MakeText(40, 1000)), "0.0"), MakeHani_copy(103))
                   For j As Integer = 0 To 4
                       DataRD_copy(0, k(j)) = cp(j)
                   Next
                   OPUSE(0) = op
                   OCK.PID = pid
               End Sub)
    End Sub

    <Fact>
    Public Sub InputTypeAndTheWriteAfterItReachTheUnit()
        For Each v In {1, 0}
            Ui.Run(Sub()
                       P.Forms.MainDisp.Cmb_CH.SelectedIndex = 0
                       ' Tab 5 is selected before clicking BCSBut(71).
                       P.Forms.MainDisp.TabControl1.SelectedIndex = 5
                       P.Forms.MainDisp.BCSBut(71).PerformClick()
                       With P.Forms.SubDisp_Select
                           .MyOpt(v).Checked = True
                           .OptButton_Validated(.MyOpt(v), Nothing)
                           .BtnOK.PerformClick()
                       End With
                       Assert.True(Ui.Wait(Function() (MonStat And &H400) = 0 AndAlso DataRD(0, 71) = CStr(v)))
                   End Sub)
            Assert.Equal(v, run.UnitValue(0, "006D"))
        Next
    End Sub

    <Fact>
    Public Sub ControlButtonWritesItsItem()
        Ui.Run(Sub()
                   P.Forms.MainDisp.outoffbut.PerformClick()
                   Assert.True(Ui.Wait(Function() (MonStat And &H400) = 0))
               End Sub)
        ' The OUT-OFF button leaves item 00E3 of unit 0 at 1.
        Assert.Equal(1, run.UnitValue(0, "00E3"))
    End Sub

    <Fact>
    Public Sub ChannelSwitchShowsTheOtherUnit()
        Ui.Run(Sub()
                   P.Forms.MainDisp.Cmb_CH.SelectedIndex = 1
                   ' Each switch waits for svtxb to show the other unit's SV, 200 for channel 1
                   ' and 300 for channel 0, so the text must change both ways.
                   Assert.True(Ui.Wait(Function() P.Forms.MainDisp.svtxb.Text = "200"))
                   P.Forms.MainDisp.Cmb_CH.SelectedIndex = 0
                   Assert.True(Ui.Wait(Function() P.Forms.MainDisp.svtxb.Text = "300"))
               End Sub)
    End Sub
End Class
