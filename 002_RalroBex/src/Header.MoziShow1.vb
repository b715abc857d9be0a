Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.Logging
Imports RalroBex.Var_declare
Imports RalroBex.Form_Initialize
Imports System.Security.Cryptography
Partial Module Header
    ''' <summary>
    ''' Sets visibility and enabled state of the main-screen tabs and items for controller ii. ii
    ''' indexes every per-controller array used here (DataRD, DataRD_copy, OPUSENew, SETTYPENew,
    ''' STATUS, STATUS2). Later blocks override earlier ones for the same control, so the order of
    ''' the blocks below decides the final state.
    ''' </summary>
    Public Sub MoziShow1(ByVal ii As Int16)
        ' Any exception ends the update where it occurs. Controls not yet reached keep their
        ' previous state, and the empty Catch reports nothing.
        Try
            ' Starting state is tabs 0 and 1 hidden and tab 2 shown. When DataRD_copy(ii, 101) is
            ' 2, nothing below touches tabs 0–2, so this state stands.
            MainDisp.tabgrb(0).Visible = False
            TabVisible(0) = False
            MainDisp.tabgrb(1).Visible = False
            TabVisible(1) = False
            MainDisp.tabgrb(2).Visible = True
            TabVisible(2) = True
            ' The tab choice below depends only on DataRD_copy(ii, 101), in both arms. When it is
            ' 2, tab 12 is decided from event settings 83/84. Otherwise tabs 0, 1 and 2 are
            ' decided from option bit &H1 and settings 81/82. DataRD(ii, 101) itself decides only
            ' the run controls: 2 shows them, 0 shows outoffbut, any other value shows autobut.
            If DataRD(ii, 101) = 2 Then
                If DataRD_copy(ii, 101) <> 2 Then
                    ' And is bitwise here, and any nonzero result counts as True, so this tests
                    ' option bit &H1 of OPUSENew.
                    If OPUSENew(ii) And &H1 Then
                        ' A value of 1 in either 81 or 82 selects tab 1. Items 4–5 are shown only
                        ' when both are 1.
                        If DataRD_copy(ii, 81) = 1 Or DataRD_copy(ii, 82) = 1 Then
                            MainDisp.tabgrb(2).Visible = False
                            TabVisible(2) = False
                            MainDisp.tabgrb(12).Visible = False
                            TabVisible(12) = False
                            MainDisp.tabgrb(0).Visible = False
                            TabVisible(0) = False
                            MainDisp.tabgrb(1).Visible = True
                            TabVisible(1) = True
                            If DataRD_copy(ii, 81) = 1 And DataRD_copy(ii, 82) = 1 Then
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
                Else
                    ' Tab 12 appears when either event setting is 15. Items 109–111 follow
                    ' DataRD_copy(ii, 83). Items 112–114 follow DataRD_copy(ii, 84) and also need
                    ' option bit &H2, the same bit that gates every EV2 control below.
                    If DataRD_copy(ii, 83) = 15 Or DataRD_copy(ii, 84) = 15 Then
                        MainDisp.tabgrb(12).Visible = True
                        TabVisible(12) = True
                        If DataRD_copy(ii, 83) = 15 And DataRD_copy(ii, 84) = 15 Then
                            If OPUSENew(ii) And &H2 Then
                                DispnItem(109, 114, True)
                            Else
                                DispnItem(109, 111, True)
                                DispnItem(112, 114, False)
                            End If
                        Else
                            If DataRD_copy(ii, 83) = 15 Then
                                DispnItem(109, 111, True)
                                DispnItem(112, 114, False)
                            Else
                                DispnItem(109, 111, False)
                                If OPUSENew(ii) And &H2 Then
                                    DispnItem(112, 114, True)
                                Else
                                    DispnItem(112, 114, False)
                                End If
                            End If
                        End If
                    Else
                        MainDisp.tabgrb(12).Visible = False
                        TabVisible(12) = False
                    End If
                End If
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

                Disp3Item(101, False)
            Else
                If DataRD_copy(ii, 101) = 2 Then
                    ' Same tab 12 rule as in the first arm; both copies have to change together.
                    If DataRD_copy(ii, 83) = 15 Or DataRD_copy(ii, 84) = 15 Then
                        MainDisp.tabgrb(12).Visible = True
                        TabVisible(12) = True
                        If DataRD_copy(ii, 83) = 15 And DataRD_copy(ii, 84) = 15 Then
                            If OPUSENew(ii) And &H2 Then
                                DispnItem(109, 114, True)
                            Else
                                DispnItem(109, 111, True)
                                DispnItem(112, 114, False)
                            End If
                        Else
                            If DataRD_copy(ii, 83) = 15 Then
                                DispnItem(109, 111, True)
                                DispnItem(112, 114, False)
                            Else
                                DispnItem(109, 111, False)
                                If OPUSENew(ii) And &H2 Then
                                    DispnItem(112, 114, True)
                                Else
                                    DispnItem(112, 114, False)
                                End If
                            End If
                        End If
                    Else
                        MainDisp.tabgrb(12).Visible = False
                        TabVisible(12) = False
                    End If
                Else
                    ' Same tab 0/1/2 rule as in the first arm; both copies have to change
                    ' together.
                    If OPUSENew(ii) And &H1 Then
                        If DataRD_copy(ii, 81) = 1 Or DataRD_copy(ii, 82) = 1 Then
                            MainDisp.tabgrb(2).Visible = False
                            TabVisible(2) = False
                            MainDisp.tabgrb(12).Visible = False
                            TabVisible(12) = False
                            MainDisp.tabgrb(0).Visible = False
                            TabVisible(0) = False
                            MainDisp.tabgrb(1).Visible = True
                            TabVisible(1) = True

                            If DataRD_copy(ii, 81) = 1 And DataRD_copy(ii, 82) = 1 Then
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
                End If
                ' Run, step, repeat and time controls are hidden for every DataRD(ii, 101) value
                ' other than 2.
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
            ' Iholdlbl needs option bit &H1 and setting 81 or 82 equal to 11.
            If OPUSENew(ii) And &H1 Then
                If DataRD_copy(ii, 81) = 11 Or DataRD_copy(ii, 82) = 11 Then
                    MainDisp.Iholdlbl.Visible = True
                Else
                    MainDisp.Iholdlbl.Visible = False
                End If
            Else
                MainDisp.Iholdlbl.Visible = False
            End If
            ' Option bit &H100 brings in the second output (out2/mv2 controls and tab 4). Without
            ' that bit, tab 4 can still appear through EV2 setting 19 in the Else branch.
            If OPUSENew(ii) And &H100 Then
                MainDisp.out2lbl.Visible = True
                MainDisp.mv2lbl.Visible = True
                MainDisp.mv2txb.Visible = True
                MainDisp.mv2tani.Visible = True
                MainDisp.tabgrb(4).Visible = True
                TabVisible(4) = True
                Select Case OCK.PID
                    Case Ecst._OnOff
                        Disp3Item(49, False)
                        Disp3Item(50, False)
                        Disp3Item(51, False)

                        ' This takes bits 5–6 of SETTYPENew as a value 0–3. For example, &H45 And
                        ' &H60 = &H40, and &H40 / &H20 = 2. The / operator yields a Double, but
                        ' the masked value is always a multiple of &H20, so the result is whole.
                        Select Case (SETTYPENew(ii) And &H60) / &H20
                            Case enumregu1.index2
                                DispnItem(52, 53, True)
                            Case Else
                                DispnItem(52, 53, False)
                        End Select
                        Disp3Item(55, True)
                    Case Else
                        Disp3Item(50, True)
                        ' A nonzero DataRD_copy(ii, 49) shows items 49 and 52–53 regardless of the
                        ' bits 5–6 field and hides item 55. Item 51 then shows unless the field
                        ' equals enumregu1.index2.
                        If DataRD_copy(ii, 49) <> 0 Then
                            Disp3Item(49, True)

                            Select Case (SETTYPENew(ii) And &H60) / &H20
                                Case enumregu1.index2
                                    Disp3Item(51, False)
                                Case Else
                                    Disp3Item(51, True)
                            End Select
                            DispnItem(52, 53, True)
                            Disp3Item(55, False)
                        Else
                            Disp3Item(49, False)
                            Disp3Item(51, False)
                            Select Case (SETTYPENew(ii) And &H60) / &H20
                                Case enumregu1.index2
                                    DispnItem(52, 53, True)
                                Case Else
                                    DispnItem(52, 53, False)
                            End Select
                            Disp3Item(55, True)
                        End If
                End Select
                Disp3Item(54, True)
            Else
                If (OPUSENew(ii) And &H2) Then
                    ' EV2 setting 19 with bit &H2 turns on the whole second-output group, items
                    ' 49–55 included. The EV2 block below hides tab 6 for the same value.
                    If Val(DataRD_copy(ii, 84)) = 19 Then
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
                Else
                    MainDisp.tabgrb(4).Visible = False
                    TabVisible(4) = False
                    MainDisp.out2lbl.Visible = False
                    MainDisp.mv2lbl.Visible = False
                    MainDisp.mv2txb.Visible = False
                    MainDisp.mv2tani.Visible = False
                End If
            End If
            ' EV1 controls are always shown; EV2 controls depend on option bit &H2.
            MainDisp.evt1lbl.Visible = True
            MainDisp.evt1lbl.Text = "EV1"
            ' Val returns a Double parsed from the stored text, and non-numeric text gives 0,
            ' which hides items 56–61. A value matching no Case (19 and above, negatives,
            ' fractions such as 3.5) leaves items 56–61 in their earlier state.
            Select Case Val(DataRD_copy(ii, 83))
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

                ' For 7–8, item 58 stays hidden along with item 57.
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
            If OPUSENew(ii) And &H2 Then
                MainDisp.evt2lbl.Visible = True
                MainDisp.evt2lbl.Text = "EV2"
                Disp3Item(85, True)
                ' Same numbering as EV1, plus 19, which hides tab 6 in favour of the second-output
                ' tab above. A value matching no Case leaves tab 6 and items 62–67 unchanged.
                Select Case Val(DataRD_copy(ii, 84))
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


            ' Option bit &H20 brings in tab 7. The selector is bits 3–4 of SETTYPENew as 0–3. For
            ' example, &H10 And &H18 = &H10, and &H10 / &H8 = 2. The enumregu1.index2 case keeps
            ' tab 7 but hides items 68–69, hblbl and the ct1/ct2 controls.
            If OPUSENew(ii) And &H20 Then
                Select Case (SETTYPENew(ii) And &H18) / &H8
                    Case enumregu1.index2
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
            ' STATUS2 bit &H400 hides atbut in both control types that can show it. BCSBut(32)
            ' gets its caption only for _PID and for the _P/_PD pair; for any other type it keeps
            ' its last caption.
            If (OCK.PID = Ecst._PID) Then
                If STATUS2(ii) And &H400 Then
                    MainDisp.atbut.Visible = False
                Else
                    MainDisp.atbut.Visible = True
                End If
                MainDisp.BCSBut(32).Text = My.Resources.btn033
            ElseIf OCK.PID = Ecst._P Or OCK.PID = Ecst._PD Then
                If STATUS2(ii) And &H400 Then
                    MainDisp.atbut.Visible = False
                Else
                    MainDisp.atbut.Visible = True
                End If
                MainDisp.BCSBut(32).Text = My.Resources.btn115

            Else
                MainDisp.atbut.Visible = False
                MainDisp.atbut.Text = ""
            End If
            ' STATUS bit &H200 locks the screen. autobut is disabled only when DataRD_copy(ii,
            ' 101) is 1, and advbut only when it is 2, in both cases only when DataRD_copy(ii,
            ' 134) exceeds 6.
            If STATUS(ii) And &H200 Then
                If (DataRD_copy(ii, 101) = 1) _
                    And DataRD_copy(ii, 134) > 6 Then
                    MainDisp.autobut.Enabled = False
                ElseIf (DataRD_copy(ii, 101) = 2) _
                    And DataRD_copy(ii, 134) > 6 Then
                    MainDisp.advbut.Enabled = False
                End If
                ' BCSBut is indexed from 0, so i = 33 is BCSBut(32), the button captioned above,
                ' and it is never disabled here. Without MonStat bit &H8 this loop disables
                ' nothing. When DataRD_copy(ii, 134) is below 7, BCSBut(44) is skipped too.
                ' Skipped buttons keep their earlier Enabled state, since nothing in this branch
                ' re-enables them.
                For i As Int16 = 1 To 118
                    If i <> 33 Then
                        If MonStat And &H8 Then
                            If DataRD_copy(ii, 134) < 7 And i = 45 Then
                                Continue For
                            Else
                                MainDisp.BCSBut(i - 1).Enabled = False
                            End If
                        End If
                    End If
                Next
            Else
                ' With STATUS bit &H200 clear, all 118 buttons are re-enabled, along with autobut
                ' and advbut.
                For i As Int16 = 1 To 118
                    MainDisp.BCSBut(i - 1).Enabled = True
                    MainDisp.autobut.Enabled = True
                    MainDisp.advbut.Enabled = True
                Next

            End If
            ' Items are grouped by control type. Item 39 is hidden whenever the bits 3–4 field is
            ' 2. Items 40–41 show in every listed type except _OnOff with a field value other
            ' than 2. Types not listed leave items 33–48 unchanged.
            Select Case OCK.PID
                Case Ecst._OnOff
                    Disp3Item(33, False)
                    DispnItem(35, 37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, False)
                    Disp3Item(38, False)
                    Disp3Item(46, False)

                    Disp3Item(42, True)
                    Select Case (SETTYPENew(ii) And &H18) / &H8
                        Case 2
                            Disp3Item(39, False)
                            DispnItem(40, 41, True)
                        Case Else
                            Disp3Item(39, False)
                            DispnItem(40, 41, False)
                    End Select

                Case Ecst._P, Ecst._PD
                    Disp3Item(33, True)
                    Disp3Item(35, True)
                    Disp3Item(36, True)
                    Disp3Item(37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, True)
                    Select Case (SETTYPENew(ii) And &H18) / &H8
                        Case 2
                            Disp3Item(39, False)
                        Case Else
                            Disp3Item(39, True)
                    End Select
                    DispnItem(40, 41, True)
                    Disp3Item(46, False)
                    Disp3Item(42, False)
                    Disp3Item(38, True)
                Case Ecst._PI
                    Disp3Item(33, False)
                    Disp3Item(35, True)
                    Disp3Item(36, True)
                    Disp3Item(37, False)
                    Disp3Item(47, False)
                    Disp3Item(48, True)
                    Select Case (SETTYPENew(ii) And &H18) / &H8
                        Case 2
                            Disp3Item(39, False)
                        Case Else
                            Disp3Item(39, True)
                    End Select
                    DispnItem(40, 41, True)
                    Disp3Item(46, False)
                    Disp3Item(42, False)
                    Disp3Item(38, False)
                Case Ecst._PID
                    Disp3Item(33, True)
                    DispnItem(35, 37, True)
                    Disp3Item(47, True)
                    Disp3Item(48, True)
                    Select Case (SETTYPENew(ii) And &H18) / &H8
                        Case 2
                            Disp3Item(39, False)
                        Case Else
                            Disp3Item(39, True)
                    End Select
                    DispnItem(40, 41, True)
                    Disp3Item(42, False)
                    Disp3Item(38, False)
                    ' During auto-tuning, DataRD_copy(ii, 71) in the range 30–35 hides item 46.
                    Select Case Val(DataRD_copy(ii, 71))
                        Case 30 To 35
                            Disp3Item(46, False)
                        Case Else
                            Disp3Item(46, True)
                    End Select
            End Select
            ' Item 75 shows only for sensor indexes index30 through index35.
            Select Case OCK.UDS.sensor
                Case P2_Temp_LCD_Idx.index30 To P2_Temp_LCD_Idx.index35
                    Disp3Item(75, True)
                Case Else
                    Disp3Item(75, False)
            End Select

            ' All three option bits &H1, &H200 and &H400 are needed for the remote items and
            ' remotelbl.
            If (OPUSENew(ii) And &H1) <> 0 And (OPUSENew(ii) And &H200) <> 0 And (OPUSENew(ii) And &H400) <> 0 Then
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

            ' In these conditions = binds tighter than And, and False converts to 0. So (x And
            ' mask) = False tests that the bit is clear, and its result is combined bitwise with
            ' the other terms. Item 105 needs bit &H1, setting 81 or 82 equal to 4 or 5, and one
            ' of the three option combinations tested below.
            If OPUSENew(ii) And &H1 Then
                If (OPUSENew(ii) And &H200) <> 0 And (OPUSENew(ii) And &H400) <> 0 And ((OPUSENew(ii) And &H20) = False) Then
                    If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
                        Disp3Item(105, True)
                    Else
                        Disp3Item(105, False)
                    End If
                ElseIf ((OPUSENew(ii) And &H20) And (OPUSENew(ii) And &H200) = False) And ((OPUSENew(ii) And &H400) = False) Then
                    If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
                        Disp3Item(105, True)
                    Else
                        Disp3Item(105, False)
                    End If
                Else
                    If (OPUSENew(ii) And &H20) = False And (OPUSENew(ii) And &H200) = False And (OPUSENew(ii) And &H400) = False And (OPUSENew(ii) And &H80) = False Then
                        If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
                            Disp3Item(105, True)
                        Else
                            Disp3Item(105, False)
                        End If
                    Else
                        Disp3Item(105, False)
                    End If

                End If
            Else
                Disp3Item(105, False)
            End If

            ' Item 106 uses three option combinations: &H200 and &H400 with &H20 clear; &H20 with
            ' &H200 and &H400 clear; or none of &H20, &H200, &H400 and &H80. It also needs option
            ' bit &H100 and setting 81 or 82 equal to 4 or 5.
            If OPUSENew(ii) And &H1 Then
                If (OPUSENew(ii) And &H200) <> 0 And (OPUSENew(ii) And &H400) <> 0 And ((OPUSENew(ii) And &H20) = False) Then
                    If OPUSENew(ii) And &H100 Then
                        If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
                            Disp3Item(106, True)
                        Else
                            Disp3Item(106, False)
                        End If
                    Else
                        Disp3Item(106, False)
                    End If
                ElseIf ((OPUSENew(ii) And &H20) And (OPUSENew(ii) And &H200) = False) And ((OPUSENew(ii) And &H400) = False) Then
                    If OPUSENew(ii) And &H100 Then
                        If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
                            Disp3Item(106, True)
                        Else
                            Disp3Item(106, False)
                        End If
                    Else
                        Disp3Item(106, False)
                    End If
                Else
                    If (OPUSENew(ii) And &H20) = False And (OPUSENew(ii) And &H200) = False And (OPUSENew(ii) And &H400) = False And (OPUSENew(ii) And &H80) = False Then
                        If OPUSENew(ii) And &H100 Then
                            If (DataRD_copy(ii, 81) = 4) Or (DataRD_copy(ii, 81) = 5) Or (DataRD_copy(ii, 82) = 4) Or (DataRD_copy(ii, 82) = 5) Then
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

                End If
            Else
                Disp3Item(106, False)
            End If
            ' Item 82 needs only bit &H1 and an option combination. The final branch shows it
            ' whenever &H80 is clear.
            If OPUSENew(ii) And &H1 Then
                If (OPUSENew(ii) And &H200) <> 0 And (OPUSENew(ii) And &H400) <> 0 And ((OPUSENew(ii) And &H20) = False) Then
                    Disp3Item(82, True)
                ElseIf ((OPUSENew(ii) And &H20) And (OPUSENew(ii) And &H200) = False) And ((OPUSENew(ii) And &H400) = False) Then
                    Disp3Item(82, True)
                Else
                    If (OPUSENew(ii) And &H80) = False Then
                        Disp3Item(82, True)
                    Else
                        Disp3Item(82, False)
                    End If

                End If
            Else
                Disp3Item(82, False)
            End If
            ' With SETTYPENew bits &H1 and &H2 set and &H4 clear, the two branches together show
            ' item 83 exactly when OPUSENew has &H1 set and both &H200 and &H400 clear, whatever
            ' &H20 is.
            If (SETTYPENew(ii) And &H1) <> 0 And (SETTYPENew(ii) And &H2) <> 0 And ((SETTYPENew(ii) And &H4) = False) Then
                If (OPUSENew(ii) And &H1) <> 0 And ((OPUSENew(ii) And &H20) <> 0 And (OPUSENew(ii) And &H200) = False) And ((OPUSENew(ii) And &H400) = False) Then
                    Disp3Item(83, True)
                ElseIf (OPUSENew(ii) And &H1) And ((OPUSENew(ii) And &H20) = False) And (OPUSENew(ii) And &H200) = False And ((OPUSENew(ii) And &H400) = False) Then
                    Disp3Item(83, True)
                Else
                    Disp3Item(83, False)
                End If
            Else
                ' Otherwise item 83 follows the same three option combinations as item 106,
                ' without the setting check.
                If OPUSENew(ii) And &H1 Then
                    If (OPUSENew(ii) And &H200) <> 0 And (OPUSENew(ii) And &H400) <> 0 And ((OPUSENew(ii) And &H20) = False) Then
                        Disp3Item(83, True)
                    ElseIf ((OPUSENew(ii) And &H20) And (OPUSENew(ii) And &H200) = False) And ((OPUSENew(ii) And &H400) = False) Then
                        Disp3Item(83, True)
                    Else
                        If (OPUSENew(ii) And &H80) = False And (OPUSENew(ii) And &H20) = False And (OPUSENew(ii) And &H200) = False And (OPUSENew(ii) And &H400) = False Then
                            Disp3Item(83, True)
                        Else
                            Disp3Item(83, False)
                        End If
                    End If
                Else
                    Disp3Item(83, False)
                End If

            End If
            ' Item 100 needs a sensor index above index29 and a bits 3–4 field equal to 2.
            If (OCK.UDS.sensor > P2_Temp_LCD_Idx.index29) Then
                If ((SETTYPENew(ii) And &H18) / &H8) = 2 Then
                    Disp3Item(100, True)
                Else
                    Disp3Item(100, False)

                End If
            Else
                Disp3Item(100, False)

            End If
            ' &H10 is the upper bit of the bits 3–4 field, so item 108 shows for field values 2
            ' and 3.
            If (SETTYPENew(ii) And SetSetNoBit._bit4) Then
                Disp3Item(108, True)
            Else
                Disp3Item(108, False)
            End If
            ' Option bits &H80 and &H20 together bring in item 87. Item 86 additionally needs
            ' Protocol_list.index0 on the port.
            If (OPUSENew(ii) And &H80) <> 0 And (OPUSENew(ii) And &H20) <> 0 Then
                If (PortPr.Protocol = Protocol_list.index0) Then
                    Disp3Item(86, True)
                Else
                    Disp3Item(86, False)
                End If
                Disp3Item(87, True)
            Else
                Disp3Item(86, False)
                Disp3Item(87, False)
            End If
            ' Event type 18 on EV1, or on EV2 when bit &H2 is present, shows item 107.
            If Val(DataRD_copy(ii, 83)) = 18 Then
                Disp3Item(107, True)
            Else

                If (OPUSENew(ii) And &H2) Then
                    If Val(DataRD_copy(ii, 84)) = 18 Then
                        Disp3Item(107, True)
                    Else
                        Disp3Item(107, False)
                    End If
                Else
                    Disp3Item(107, False)

                End If
            End If
            ' Tab 13 shows for DataRD_copy(ii, 134) above 3 and below 1000. Items 116–117 on it
            ' follow DataRD_copy(ii, 114) = 1.
            If 3 < DataRD_copy(ii, 134) And DataRD_copy(ii, 134) < 1000 Then
                MainDisp.tabgrb(13).Visible = True
                TabVisible(13) = True
                If DataRD_copy(ii, 114) = 1 Then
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
            Dim ModelOver6Under1000 As Int32
            ' ModelOver6Under1000 is 1 for values above 6 and below 1000.
            If 6 < DataRD_copy(ii, 134) And DataRD_copy(ii, 134) < 1000 Then
                ModelOver6Under1000 = 1
            Else
                ModelOver6Under1000 = 0
            End If
            ' Or with a Boolean turns True into -1, so either term being nonzero makes the If
            ' true. For example, 5 hides BCSBut(117), 8 shows it, 1002 hides it, and 1004 shows
            ' it.
            If ModelOver6Under1000 Or (1003 < DataRD_copy(ii, 134)) Or DataRD_copy(ii, 134) = "" Then
                MainDisp.BCSBut(117).Visible = True
                MainDisp.BCSText(117).Visible = True
                MainDisp.BCSLbl(117).Visible = True
                BtnVisible(117) = True
            Else
                MainDisp.BCSBut(117).Visible = False
                MainDisp.BCSText(117).Visible = False
                MainDisp.BCSLbl(117).Visible = False
                BtnVisible(117) = False
            End If
            ' These items are shown on every pass, whatever the branches above chose.
            Disp3Item(45, True)

            Disp3Item(72, True)
            Disp3Item(81, True)
            Disp3Item(84, True)
            Disp3Item(90, True)
            Disp3Item(99, True)
            Disp3Item(102, True)

            Disp3Item(115, True)
            ' This runs after the block above, so BCSLbl(117) always ends hidden. BCSBut(117),
            ' BCSText(117) and BtnVisible(117) keep the result from above.
            MainDisp.BCSLbl(117).Visible = False
        Catch ex As Exception
        End Try

    End Sub
End Module
