' Shows or hides the tab groups, labels, text boxes and buttons on MainDisp for the unit selected
' by ii, and sets the enabled state of its buttons. The inputs are that unit's DataRD values, the
' bit masks in OPUSENew, SETTYPENew, STATUS and STATUS2, and the shared OCK, MonStat and PortPr
' settings. The method runs as one top-to-bottom pass of independent sections. Each section sets a
' control's Visible property and also writes the matching TabVisible or BtnVisible entry, so the
' two stay in step. A later section can override what an earlier one set, and anything a section
' leaves untouched keeps its state from the previous call. The whole pass sits in a Try with an
' empty Catch, so an exception ends the update at that point without any report.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Reflection
Partial Module Header
    ''' <summary>
    ''' ii indexes the per-unit tables DataRD, OPUSENew, SETTYPENew, STATUS and STATUS2. OCK.PID,
    ''' OCK.UDS.sensor, MonStat and PortPr.Protocol take no index, so the sections that test them
    ''' give the same result for every ii.
    ''' </summary>
    Public Sub MoziShow(ByVal ii As Short)
        Try
            'Pitchatsta
            If DataRD(ii, 101) = 2 Then
                MainDisp.tabgrb(0).Visible = False
                TabVisible(0) = False
                MainDisp.tabgrb(1).Visible = False
                TabVisible(1) = False
                MainDisp.tabgrb(2).Visible = True
                TabVisible(2) = True
                '##tabdraw
                If DataRD(ii, 83) = 15 Or DataRD(ii, 84) = 15 Then
                    MainDisp.tabgrb(12).Visible = True
                    TabVisible(12) = True
                    ' Worked case: with 83 = 15, 84 = 15 and OPUSENew bit 2 clear, the 109 to 111
                    ' items are shown and the 112 to 114 items are hidden. This is the same
                    ' outcome as when only 83 equals 15.
                    If DataRD(ii, 83) = 15 AndAlso DataRD(ii, 84) = 15 Then
                        If (OPUSENew(ii) And 2) <> 0 Then
                            DispnItem(109, 114, True)
                        Else
                            DispnItem(109, 111, True)
                            DispnItem(112, 114, False)
                        End If
                    ElseIf DataRD(ii, 83) = 15 Then
                        DispnItem(109, 111, True)
                        DispnItem(112, 114, False)
                    Else
                        DispnItem(109, 111, False)
                        If (OPUSENew(ii) And 2) <> 0 Then
                            DispnItem(112, 114, True)
                        Else
                            DispnItem(112, 114, False)
                        End If
                    End If
                Else
                    MainDisp.tabgrb(12).Visible = False
                    TabVisible(12) = False
                End If

                ' When DataRD(ii, 101) is 2, outoffbut and autobut are both hidden and advbut and
                ' holdbut are shown. The else branch reverses this set.
                MainDisp.runbut.Visible = True
                MainDisp.runtxb.Visible = True
                MainDisp.steplbl.Visible = True
                MainDisp.steptxb.Visible = True
                MainDisp.repeatnolbl.Visible = True
                MainDisp.repeatnotxb.Visible = True
                MainDisp.timelbl.Visible = True
                MainDisp.timetanilbl.Visible = True
                MainDisp.timetxb.Visible = True
                MainDisp.advbut.Visible = True
                MainDisp.holdbut.Visible = True
                MainDisp.outoffbut.Visible = False
                MainDisp.autobut.Visible = False

                MainDisp.waitlbl.Visible = True
                MainDisp.ptendlbl.Visible = True

                DispnItem(94, 98, True)

                ' Item 101 is hidden here, and the other branch sets it too, so it never keeps a
                ' stale state from the last call.
                Disp3Item(101, False)

            Else
                ' With Option Strict Off, a nonzero result of And is taken as True, so this test
                ' means "OPUSENew bit 1 is set". Tab group 1 then replaces tab group 0 only when
                ' DataRD 81 or 82 equals 1.
                If (OPUSENew(ii) And 1) Then
                    If DataRD(ii, 81) = 1 Or DataRD(ii, 82) = 1 Then
                        MainDisp.tabgrb(2).Visible = False
                        TabVisible(2) = False
                        MainDisp.tabgrb(12).Visible = False
                        TabVisible(12) = False
                        MainDisp.tabgrb(0).Visible = False
                        TabVisible(0) = False
                        MainDisp.tabgrb(1).Visible = True
                        TabVisible(1) = True
                        ' Items 4 and 5 need both DataRD 81 and 82 to equal 1. For example, 81 = 1
                        ' with 82 = 0 shows tab group 1 but hides those items.
                        If DataRD(ii, 81) = 1 AndAlso DataRD(ii, 82) = 1 Then
                            DispnItem(4, 5, True)
                        Else
                            DispnItem(4, 5, False)
                        End If
                    Else
                        MainDisp.tabgrb(2).Visible = False
                        TabVisible(2) = False
                        MainDisp.tabgrb(12).Visible = False
                        TabVisible(12) = False
                        MainDisp.tabgrb(1).Visible = False
                        TabVisible(1) = False
                        MainDisp.tabgrb(0).Visible = True
                        TabVisible(0) = True
                    End If
                Else
                    MainDisp.tabgrb(2).Visible = False
                    TabVisible(2) = False
                    MainDisp.tabgrb(12).Visible = False
                    TabVisible(12) = False
                    MainDisp.tabgrb(1).Visible = False
                    TabVisible(1) = False
                    MainDisp.tabgrb(0).Visible = True
                    TabVisible(0) = True
                End If
                MainDisp.runbut.Visible = False
                MainDisp.runtxb.Visible = False
                MainDisp.steplbl.Visible = False
                MainDisp.steptxb.Visible = False
                MainDisp.repeatnolbl.Visible = False
                MainDisp.repeatnotxb.Visible = False
                MainDisp.timelbl.Visible = False
                MainDisp.timetanilbl.Visible = False
                MainDisp.timetxb.Visible = False
                MainDisp.advbut.Visible = False
                MainDisp.holdbut.Visible = False
                MainDisp.waitlbl.Visible = False
                MainDisp.ptendlbl.Visible = False
                DispnItem(94, 98, False)
                ' Outside layout 2, DataRD(ii, 101) = 0 shows outoffbut and hides item 101. Any
                ' other value, such as 1, shows autobut and item 101 instead.
                If DataRD(ii, 101) = 0 Then
                    MainDisp.outoffbut.Visible = True
                    MainDisp.autobut.Visible = False
                    Disp3Item(101, False)
                Else
                    MainDisp.outoffbut.Visible = False
                    MainDisp.autobut.Visible = True
                    Disp3Item(101, True)
                End If
            End If
            'iSensor Pipette Scope Pend 2016/01/12
            If (OPUSENew(ii) And 1) Then
                If DataRD(ii, 81) = 11 Or DataRD(ii, 82) = 11 Then
                    MainDisp.Iholdlbl.Visible = True
                Else
                    MainDisp.Iholdlbl.Visible = False
                End If
            Else
                MainDisp.Iholdlbl.Visible = False
            End If
            '３rd EV1 Title Level Disp
            If (OPUSENew(ii) And 256) Then
                MainDisp.out2lbl.Visible = True
                MainDisp.mv2lbl.Visible = True
                MainDisp.mv2txb.Visible = True
                MainDisp.mv2tani.Visible = True
                MainDisp.tabgrb(4).Visible = True
                TabVisible(4) = True
                Select Case OCK.PID
                    Case Is = Ecst._OnOff
                        Disp3Item(49, False)
                        Disp3Item(50, False)
                        Disp3Item(51, False)
                        ' (SETTYPENew And 96) / 32 can only give 0, 1, 2 or 3. It equals 2 only
                        ' when bit 64 is set and bit 32 is clear. For example, SETTYPENew = 64
                        ' gives 2, while 96 gives 3.
                        If ((SETTYPENew(ii) And 96) / 32) = 2 Then
                            DispnItem(52, 53, True)
                        Else
                            DispnItem(52, 53, False)
                        End If
                        Disp3Item(55, True)
                    Case Else
                        Disp3Item(50, True)
                        ' When OCK.PID is not _OnOff, a nonzero DataRD 49 shows items 49 and 52 to
                        ' 53 and hides item 55. A zero value does the reverse, and the SETTYPENew
                        ' bit 64 test then decides items 52 to 53.
                        If DataRD(ii, 49) <> 0 Then
                            Disp3Item(49, True)
                            If ((SETTYPENew(ii) And 96) / 32) = 2 Then
                                Disp3Item(51, False)
                            Else
                                Disp3Item(51, True)
                            End If
                            DispnItem(52, 53, True)
                            Disp3Item(55, False)
                        Else
                            Disp3Item(49, False)
                            Disp3Item(51, False)
                            If ((SETTYPENew(ii) And 96) / 32) = 2 Then
                                DispnItem(52, 53, True)
                            Else
                                DispnItem(52, 53, False)
                            End If
                            Disp3Item(55, True)
                        End If
                End Select
                ' Item 54 is shown whenever bit 256 is set, whichever OCK.PID branch ran.
                Disp3Item(54, True)
            ElseIf (OPUSENew(ii) And 2) <> 0 AndAlso Val(DataRD(ii, 84)) = 19 Then 'Eat Disp ADD 20150113
                DispnItem(49, 55, True)
                MainDisp.tabgrb(4).Visible = True
                TabVisible(4) = True
                MainDisp.out2lbl.Visible = True
                MainDisp.mv2lbl.Visible = True
                MainDisp.mv2txb.Visible = True
                MainDisp.mv2tani.Visible = True
            Else
                MainDisp.tabgrb(4).Visible = False
                TabVisible(4) = False
                MainDisp.out2lbl.Visible = False
                MainDisp.mv2lbl.Visible = False
                MainDisp.mv2txb.Visible = False
                MainDisp.mv2tani.Visible = False
            End If
            ' The EV1 label is always shown. Its items 56 to 61 then follow Val(DataRD(ii, 83)).
            MainDisp.evt1lbl.Visible = True
            MainDisp.evt1lbl.Text = "EV1"
            ' A value with no matching case, such as 19 or a negative number, changes none of
            ' items 56 to 61. They keep whatever the previous call set.
            Select Case Val(DataRD(ii, 83))
                Case 0
                    DispnItem(56, 61, False)
                Case 4
                    DispnItem(56, 61, True)
                Case 6
                    DispnItem(56, 61, True)
                Case 12
                    DispnItem(56, 61, True)
                Case 1 To 3
                    Disp3Item(57, False)
                    Disp3Item(56, True)
                    DispnItem(58, 61, True)
                Case 5
                    Disp3Item(57, False)
                    Disp3Item(56, True)
                    DispnItem(58, 61, True)
                ' For 7 or 8, item 58 is hidden after the 59 to 61 items are shown, so only item
                ' 56 and items 59 to 61 remain visible.
                Case 7 To 8
                    Disp3Item(57, False)
                    Disp3Item(56, True)
                    DispnItem(59, 61, True)
                    Disp3Item(58, False)
                Case 9 To 11
                    Disp3Item(57, False)
                    Disp3Item(56, True)
                    DispnItem(58, 61, True)
                Case 13 To 18
                    DispnItem(56, 61, False)
            End Select

            '２nd Event1 & Case19(ON/OFF...) Title Level Disp
            If (OPUSENew(ii) And 2) Then
                MainDisp.evt2lbl.Visible = True
                MainDisp.evt2lbl.Text = "EV2"
                Disp3Item(85, True)
                ' Every listed case except 19 shows tab group 6, and the item pattern mirrors the
                ' EV1 table above, shifted by six item numbers. Case 19 hides the tab but leaves
                ' items 62 to 67 untouched, and unlisted values change nothing.
                Select Case Val(DataRD(ii, 84))
                    Case 0
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        DispnItem(62, 67, False)
                    Case 4
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        DispnItem(62, 67, True)
                    Case 6
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        DispnItem(62, 67, True)
                    Case 12
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        DispnItem(62, 67, True)
                    Case 1 To 3
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        Disp3Item(63, False)
                        Disp3Item(62, True)
                        DispnItem(64, 67, True)
                    Case 5
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        Disp3Item(63, False)
                        Disp3Item(62, True)
                        DispnItem(64, 67, True)
                    Case 7 To 8
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        Disp3Item(63, False)
                        Disp3Item(62, True)
                        DispnItem(65, 67, True)
                        Disp3Item(64, False)
                    Case 9 To 11
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        Disp3Item(63, False)
                        Disp3Item(62, True)
                        DispnItem(64, 67, True)
                    Case 13 To 18
                        MainDisp.tabgrb(6).Visible = True
                        TabVisible(6) = True
                        DispnItem(62, 67, False)
                    Case 19
                        MainDisp.tabgrb(6).Visible = False
                        TabVisible(6) = False
                End Select
            Else
                Disp3Item(85, False)
                MainDisp.evt2lbl.Visible = False
                MainDisp.evt2lbl.Text = ""
                MainDisp.tabgrb(6).Visible = False
                TabVisible(6) = False
            End If

            'Pitch dash (ON/OFF...)#########################################
            If (OPUSENew(ii) And 32) Then
                ' (SETTYPENew And 24) / 8 is 2 only when bit 16 is set and bit 8 is clear. In that
                ' case tab group 7 stays visible but items 68 to 69, hblbl and the ct1 and ct2
                ' controls are hidden.
                Select Case (SETTYPENew(ii) And 24) / 8
                    Case Is = 2
                        DispnItem(68, 69, False)
                        MainDisp.hblbl.Visible = False

                        MainDisp.tabgrb(7).Visible = True
                        TabVisible(7) = True
                        MainDisp.ct1lbl.Visible = False
                        MainDisp.ct1txb.Visible = False
                        MainDisp.ct1tani.Visible = False
                        MainDisp.ct2lbl.Visible = False
                        MainDisp.ct2txb.Visible = False
                        MainDisp.ct2tani.Visible = False

                    Case Else
                        DispnItem(68, 69, True)
                        MainDisp.hblbl.Visible = True

                        MainDisp.tabgrb(7).Visible = True
                        TabVisible(7) = True
                        MainDisp.ct1lbl.Visible = True
                        MainDisp.ct1txb.Visible = True
                        MainDisp.ct1tani.Visible = True
                        MainDisp.ct2lbl.Visible = True
                        MainDisp.ct2txb.Visible = True
                        MainDisp.ct2tani.Visible = True
                End Select
            Else
                DispnItem(68, 69, False)
                MainDisp.hblbl.Visible = False

                MainDisp.tabgrb(7).Visible = False
                TabVisible(7) = False
                MainDisp.ct1lbl.Visible = False
                MainDisp.ct1txb.Visible = False
                MainDisp.ct1tani.Visible = False
                MainDisp.ct2lbl.Visible = False
                MainDisp.ct2txb.Visible = False
                MainDisp.ct2tani.Visible = False
            End If

            ' atbut and the caption of BCSBut(32) depend on the shared OCK.PID, not on ii. For any
            ' mode other than _PID, _P or _PD, atbut is hidden and the caption is left unchanged.
            Select Case OCK.PID
                Case Is = Ecst._PID
                    ' STATUS2 bit &H400 hides atbut in both the _PID case and the _P/_PD
                    ' case.
                    If (STATUS2(ii) And &H400) Then MainDisp.atbut.Visible = False Else MainDisp.atbut.Visible = True
                    ' DataRD 32 = 2 selects the "AT_S" caption. Any other value gives "AT".
                    If DataRD(ii, 32) = 2 Then
                        MainDisp.atbut.Text = ("AT_S")
                    Else
                        MainDisp.atbut.Text = ("AT")
                    End If
                    MainDisp.BCSBut(32).Text = My.Resources.btn033
                Case Is = Ecst._P, Ecst._PD
                    If (STATUS2(ii) And &H400) Then MainDisp.atbut.Visible = False Else MainDisp.atbut.Visible = True
                    MainDisp.atbut.Text = "AR"
                    MainDisp.BCSBut(32).Text = My.Resources.btn115
                Case Else
                    MainDisp.atbut.Visible = False
                    MainDisp.atbut.Text = ""
            End Select

            ' STATUS bit &H200 switches between disabling buttons here and re-enabling all of them
            ' in the else branch. Enabled states persist across calls, so only that else branch
            ' undoes a previous disable.
            If (STATUS(ii) And &H200) <> 0 Then 'Serror
                ' autobut or advbut is disabled only when DataRD 134 is above 6, and which one
                ' depends on DataRD 101 being 1 or 2.
                If DataRD(ii, 101) = 1 AndAlso DataRD(ii, 134) > 6 Then
                    MainDisp.autobut.Enabled = False
                ElseIf DataRD(ii, 101) = 2 AndAlso DataRD(ii, 134) > 6 Then 'cancel case 
                    MainDisp.advbut.Enabled = False
                End If
                ' Loop index i maps to button i − 1, so the loop covers BCSBut(0) to BCSBut(117).
                ' Index 33, which is BCSBut(32), is always skipped and keeps its enabled state.
                For i As Short = 1 To 118	'2017/02/10 i-1 is Cancel for Error
                    If i = 33 Then
                        GoTo LoopOut    'Not Touch Fibo Limit
                    Else
                        ' Buttons are disabled only while MonStat bit &H8 is set. With DataRD 134
                        ' below 7, index 45 (BCSBut(44)) is also skipped. For example, with 134 =
                        ' 5, every button except BCSBut(32) and BCSBut(44) is disabled.
                        If (MonStat And &H8) Then
                            If DataRD(ii, 134) < 7 And i = 45 Then GoTo LoopOut
                            MainDisp.BCSBut(i - 1).Enabled = False
                        End If
                    End If
LoopOut:
                Next
            Else
                ' This re-enables all 118 buttons together with autobut and advbut.
                For i As Short = 1 To 118
                    MainDisp.BCSBut(i - 1).Enabled = True
                    MainDisp.autobut.Enabled = True
                    MainDisp.advbut.Enabled = True
                Next
            End If
            '#################################################################################
            Select Case OCK.PID
                Case Is = Ecst._OnOff
                    Disp3Item(33, False)
                    DispnItem(35, 37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, False)
                    Disp3Item(38, False)
                    Disp3Item(46, False)
                    Disp3Item(42, True)
                    ' In _OnOff mode, item 39 is hidden either way. The SETTYPENew bit 16 pattern
                    ' (value 2 of the 24/8 field) only decides items 40 to 41.
                    If ((SETTYPENew(ii) And 24) / 8) = 2 Then
                        Disp3Item(39, False)
                        DispnItem(40, 41, True)
                    Else
                        Disp3Item(39, False)
                        DispnItem(40, 41, False)
                    End If


                ' _P, _PD and _PI differ here only in items 33 and 38: _P and _PD show both, while
                ' _PI hides both.
                Case Is = Ecst._P, Ecst._PD
                    Disp3Item(33, True)
                    Disp3Item(35, True)
                    Disp3Item(36, True)
                    Disp3Item(37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, True)
                    If ((SETTYPENew(ii) And 24) / 8) = 2 Then
                        Disp3Item(39, False)
                    Else
                        Disp3Item(39, True)
                    End If
                    DispnItem(40, 41, True)
                    Disp3Item(46, False)
                    Disp3Item(42, False)
                    Disp3Item(38, True)
                Case Is = Ecst._PI
                    Disp3Item(33, False)
                    Disp3Item(35, True)
                    Disp3Item(36, True)
                    Disp3Item(37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, True)
                    If ((SETTYPENew(ii) And 24) / 8) = 2 Then
                        Disp3Item(39, False)
                    Else
                        Disp3Item(39, True)
                    End If
                    DispnItem(40, 41, True)
                    Disp3Item(46, False)
                    Disp3Item(42, False)
                    Disp3Item(38, False)

                Case Is = Ecst._PID
                    Disp3Item(33, True)
                    DispnItem(35, 37, True)
                    Disp3Item(47, True)
                    Disp3Item(48, True)
                    If ((SETTYPENew(ii) And 24) / 8) = 2 Then
                        Disp3Item(39, False)
                    Else
                        Disp3Item(39, True)
                    End If
                    DispnItem(40, 41, True)
                    Disp3Item(42, False)
                    Disp3Item(38, False)
                    ' In _PID mode, item 46 is hidden when Val(DataRD 71) is from 30 to 35 and
                    ' shown otherwise. For example, 32 hides it and 29 shows it.
                    Select Case Val(DataRD(ii, 71))
                        Case 30 To 35
                            Disp3Item(46, False)
                        Case Else
                            Disp3Item(46, True)
                    End Select
            End Select

            ' Item 75 is shown only for sensor values 30 to 35. Item 100 below uses "> 29"
            ' instead, so a sensor of 36 shows item 100 but not item 75.
            Select Case OCK.UDS.sensor
                Case Is = 30, 31, 32, 33, 34, 35
                    Disp3Item(75, True)
                Case Else
                    Disp3Item(75, False)
            End Select
            ' Items 79 to 80, 88 to 89, 91 to 93 and remotelbl need all three OPUSENew bits 1, 512
            ' and 1024 set.
            If (OPUSENew(ii) And 1) <> 0 AndAlso (OPUSENew(ii) And 512) <> 0 AndAlso (OPUSENew(ii) And 1024) <> 0 Then
                DispnItem(79, 80, True)
                DispnItem(88, 89, True)
                DispnItem(91, 93, True)
                MainDisp.remotelbl.Visible = True
            Else
                DispnItem(79, 80, False)
                DispnItem(88, 89, False)
                DispnItem(91, 93, False)
                MainDisp.remotelbl.Visible = False
            End If
            ' Item 105 is shown only with OPUSENew bit 1 and one of three bit patterns: 512 and
            ' 1024 without 32; 32 without 512 and 1024; or none of 32, 512, 1024 and 128. DataRD
            ' 81 or 82 must also be 4 or 5. For example, OPUSENew = 1 with 81 = 4 shows it, while
            ' OPUSENew = 1 + 512 hides it.
            If (OPUSENew(ii) And 1) Then
                If (OPUSENew(ii) And 512) <> 0 AndAlso (OPUSENew(ii) And 1024) <> 0 AndAlso (OPUSENew(ii) And 32) = 0 Then
                    If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                        Disp3Item(105, True)
                    Else
                        Disp3Item(105, False)
                    End If
                ElseIf (OPUSENew(ii) And 32) <> 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                    If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                        Disp3Item(105, True)
                    Else
                        Disp3Item(105, False)
                    End If
                ElseIf (OPUSENew(ii) And 32) = 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 AndAlso (OPUSENew(ii) And 128) = 0 Then
                    If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                        Disp3Item(105, True)
                    Else
                        Disp3Item(105, False)
                    End If
                Else
                    Disp3Item(105, False)
                End If
            Else
                Disp3Item(105, False)
            End If

            ' Item 106 uses the same patterns as item 105 but also needs OPUSENew bit 256. So
            ' OPUSENew = 1 with 81 = 5 hides 106 and shows 105.
            If (OPUSENew(ii) And 1) Then
                If (OPUSENew(ii) And 512) <> 0 AndAlso (OPUSENew(ii) And 1024) <> 0 AndAlso (OPUSENew(ii) And 32) = 0 Then
                    If (OPUSENew(ii) And 256) <> 0 Then
                        If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                            Disp3Item(106, True)
                        Else
                            Disp3Item(106, False)
                        End If
                    Else
                        Disp3Item(106, False)
                    End If
                ElseIf (OPUSENew(ii) And 32) <> 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                    If (OPUSENew(ii) And 256) <> 0 Then
                        If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                            Disp3Item(106, True)
                        Else
                            Disp3Item(106, False)
                        End If
                    Else
                        Disp3Item(106, False)
                    End If
                ElseIf (OPUSENew(ii) And 32) = 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 AndAlso (OPUSENew(ii) And 128) = 0 Then
                    If (OPUSENew(ii) And 256) <> 0 Then
                        If DataRD(ii, 81) = 4 Or DataRD(ii, 81) = 5 Or DataRD(ii, 82) = 4 Or DataRD(ii, 82) = 5 Then
                            Disp3Item(106, True)
                        Else
                            Disp3Item(106, False)
                        End If
                    Else
                        Disp3Item(106, False)
                    End If
                Else
                    Disp3Item(106, False)
                End If
            Else
                Disp3Item(106, False)
            End If

            ' Item 82 is looser than items 105 and 106 because its last branch checks only bit
            ' 128. For example, OPUSENew = 1 + 512, without 1024 or 128, shows item 82.
            If (OPUSENew(ii) And 1) Then
                If (OPUSENew(ii) And 512) <> 0 AndAlso (OPUSENew(ii) And 1024) <> 0 AndAlso (OPUSENew(ii) And 32) = 0 Then
                    Disp3Item(82, True)
                ElseIf (OPUSENew(ii) And 32) <> 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                    Disp3Item(82, True)
                ElseIf (OPUSENew(ii) And 128) = 0 Then
                    Disp3Item(82, True)
                Else
                    Disp3Item(82, False)
                End If
            Else
                Disp3Item(82, False)
            End If
            ' When SETTYPENew has bits 1 and 2 set and bit 4 clear, item 83 is hidden for the 512
            ' plus 1024 pattern, and its last branch ignores bit 128. For example, OPUSENew = 1 +
            ' 512 + 1024 hides item 83 with SETTYPENew = 3 but shows it with SETTYPENew = 0.
            If (SETTYPENew(ii) And 1) <> 0 AndAlso (SETTYPENew(ii) And 2) <> 0 AndAlso (SETTYPENew(ii) And 4) = 0 Then
                If (OPUSENew(ii) And 1) <> 0 AndAlso (OPUSENew(ii) And 32) <> 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                    Disp3Item(83, True)
                ElseIf (OPUSENew(ii) And 1) <> 0 AndAlso (OPUSENew(ii) And 32) = 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                    Disp3Item(83, True)
                Else
                    Disp3Item(83, False)
                End If
            Else
                If (OPUSENew(ii) And 1) <> 0 Then
                    If (OPUSENew(ii) And 512) <> 0 AndAlso (OPUSENew(ii) And 1024) <> 0 AndAlso (OPUSENew(ii) And 32) = 0 Then
                        Disp3Item(83, True)
                    ElseIf (OPUSENew(ii) And 32) <> 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                        Disp3Item(83, True)
                    ElseIf (OPUSENew(ii) And 128) = 0 AndAlso (OPUSENew(ii) And 32) = 0 AndAlso (OPUSENew(ii) And 512) = 0 AndAlso (OPUSENew(ii) And 1024) = 0 Then
                        Disp3Item(83, True)
                    Else
                        Disp3Item(83, False)
                    End If
                Else
                    Disp3Item(83, False)
                End If
            End If
            'Ini Pump Dwc DENDO
            If OCK.UDS.sensor > 29 Then
                If ((SETTYPENew(ii) And 24) / 8) = 2 Then
                    Disp3Item(100, True)
                Else
                    Disp3Item(100, False)
                End If
            Else
                Disp3Item(100, False)
            End If
            If (SETTYPENew(ii) And SetSetNoBit._bit4) Then
                Disp3Item(108, True)
            Else
                Disp3Item(108, False)
            End If
            ' Items 86 and 87 need both OPUSENew bits 128 and 32. Item 86 also needs the MC
            ' protocol on PortPr, while item 87 does not.
            If (OPUSENew(ii) And 128) <> 0 AndAlso (OPUSENew(ii) And 32) <> 0 Then
                ''20180530 Run 3Disp 86 87 ON/OFF
                If PortPr.Protocol = eProtocol.MC Then
                    Disp3Item(86, True)
                Else
                    Disp3Item(86, False)
                End If
                Disp3Item(87, True)
            Else
                Disp3Item(86, False)
                Disp3Item(87, False)
            End If
            ' Item 107 is shown when Val(DataRD 83) is 18, or when OPUSENew bit 2 is set and
            ' Val(DataRD 84) is 18.
            If Val(DataRD(ii, 83)) = 18 Then
                Disp3Item(107, True)
            Else
                '2016.02.08 iSensorType OPEVT2 Max value on off
                If (OPUSENew(ii) And 2) <> 0 AndAlso Val(DataRD(ii, 84)) = 18 Then
                    Disp3Item(107, True)
                Else
                    Disp3Item(107, False)
                End If
            End If
            ' Tab group 13 is shown for DataRD 134 from 4 to 999. For example, 4 shows it and 1000
            ' hides it. Inside that range, items 116 and 117 follow DataRD 114 being 1.
            If 3 < DataRD(ii, 134) AndAlso DataRD(ii, 134) < 1000 Then
                MainDisp.tabgrb(13).Visible = True
                TabVisible(13) = True
                If DataRD(ii, 114) = 1 Then
                    Disp3Item(116, True)
                    Disp3Item(117, True)
                Else
                    Disp3Item(116, False)
                    Disp3Item(117, False)
                End If
            Else
                MainDisp.tabgrb(13).Visible = False
                TabVisible(13) = False
            End If
            ' The 117 controls are shown for DataRD 134 from 7 to 999, above 1003, or empty. For
            ' example, 5 shows tab group 13 but hides these controls, and 1002 hides both.
            If (6 < DataRD(ii, 134) AndAlso DataRD(ii, 134) < 1000) Or 1003 < DataRD(ii, 134) Or DataRD(ii, 134) = "" Then
                MainDisp.BCSBut(117).Visible = True	'DLAY-DISPLAY
                MainDisp.BCSText(117).Visible = True	'DLAY-DISPLAY
                MainDisp.BCSLbl(117).Visible = True	'DLAY-DISPLAY
                BtnVisible(117) = True
            Else
                MainDisp.BCSBut(117).Visible = False	'DLAY-DISPLAY
                MainDisp.BCSText(117).Visible = False	'DLAY-DISPLAY
                MainDisp.BCSLbl(117).Visible = False	'DLAY-DISPLAY
                BtnVisible(117) = False
            End If

            Disp3Item(45, True)
            Disp3Item(72, True)
            Disp3Item(81, True)
            Disp3Item(84, True)
            Disp3Item(90, True)
            Disp3Item(99, True)
            Disp3Item(102, True)
            Disp3Item(115, True)
            ' This runs after the DataRD 134 test above, so BCSLbl(117) always ends hidden even
            ' when BtnVisible(117) is True. Moving this line earlier would change that outcome.
            MainDisp.BCSLbl(117).Visible = False
        Catch ex As Exception
        End Try
    End Sub
End Module
