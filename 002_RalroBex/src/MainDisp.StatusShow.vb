' Refreshes the on-screen status panel for one channel, index i, from the shared per-channel
' arrays STATUS, STATUS2, Err_STATUS, DataRD, DataKB and OPUSENew. StatusShow checks MonStat
' first, clears the status words when onlining_error(i) is set, runs ParaChk(i), and then writes
' the displays in a fixed sequence: process value and error banner, set value, AT/AR button, hold,
' auto, event lamps, MV1/MV2, CT1/CT2, step, repeat count, time, program label, run, output, wait,
' end, remote and hold-input lamps. Numeric fields are formatted by MakeText or by MakeText1, and
' MakeText1 is mostly the choice while Copytflg(i) or LoadflgCH(i) is set. Besides the controls,
' the method writes back to STATUS, STATUS2, Err_STATUS and DataRD(i, 32).
Imports DorreZo
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class MainDisp
    Inherits Form

#Region "設定画面表示"


#End Region

#Region "状態監視"

    ''' <summary>
    ''' i selects the row in every per-channel array used below; the controls themselves are single
    ''' instances, so each call overwrites them with that channel's state and the last call wins.
    ''' </summary>
    Public Sub StatusShow(ByVal i As Int16)
        Dim c As String = Nothing


        ' Bit &H8 of MonStat gates the whole refresh; when it is clear nothing is touched, not
        ' even the onlining_error reset.
        If (MonStat And &H8) = 0 Then Exit Sub

        ' On a communication error the three status words are zeroed before any lamp is drawn, so
        ' every lamp driven by those words falls back to its off state; the banner is whitened and
        ' emptied only if it is currently visible.
        If onlining_error(i) Then
            STATUS(i) = 0
            STATUS2(i) = 0
            Err_STATUS(i) = 0
            If uplbl.Visible = True Then
                uplbl.BackColor = Color.White
                uplbl.Text = ""
            End If
        End If

        ' BCx chkup
        ParaChk(i)

        'main status
        'Down Text
        If (STATUS2(i) And USB_bit) <> 0 Then
            ' USB mode takes precedence over every other PV state and also hides the banner.
            pvtxb.Text = "USB"
            uplbl.Visible = False
        ElseIf DataKB(i, 119) = True Then
            pvtxb.Text = " "
            uplbl.Visible = False
        Else

            ' pv is the numeric form of the formatted PV and is used only for the range
            ' comparisons; the text must parse as a number, or CType raises InvalidCastException.
            ' During copy or load, downloaded_flag picks MakeText or MakeText1 here, while the
            ' text finally shown picks MakeText1 from Copytflg or LoadflgCH alone.
            Dim pv As Single
            If Copytflg(i) = True Then
                If downloaded_flag(i) Then
                    ' The first argument of every MakeText or MakeText1 call in this method is the
                    ' DataRD column plus one: 120 with column 119 here, 123 with 122 for SV, 121
                    ' and 122 for MV1 and MV2, 128 and 129 for CT1 and CT2, and 125 with 124 for
                    ' time.
                    pv = CType(MakeText(120, DataRD(i, 119), False), Single)
                Else
                    pv = CType(MakeText1(120, DataRD(i, 119), False), Single)
                End If
            ElseIf LoadflgCH(i) = True Then
                If downloaded_flag(i) Then
                    pv = CType(MakeText(120, DataRD(i, 119), False), Single)
                Else
                    pv = CType(MakeText1(120, DataRD(i, 119), False), Single)
                End If
            Else
                pv = CType(MakeText(120, DataRD(i, 119), False), Single)
            End If

            ' On a communication error the PV is blanked and uplbl keeps the cleared state set
            ' above; otherwise the output-off bit chooses between the two display ladders below.
            If onlining_error(i) Then
                pvtxb.Text = ""
            ElseIf (STATUS2(i) And outoff_bit) <> 0 Then
                ' With output off, DataRD(i, 98) picks the display: 0 shows oFF, 1 shows nothing,
                ' and 2 or 3 run the full range check; any other value leaves pvtxb holding its
                ' previous text. In the 0 and 1 cases bit 512 of DataRD(i, 132) beats bit 1, so a
                ' value of 513 shows Er10.
                Select Case DataRD(i, 98)
                    Case 0
                        If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                            pvtxb.Text = "Er10"
                        ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                            pvtxb.Text = "Er1"
                        Else
                            pvtxb.Text = "oFF"
                        End If
                    Case 1
                        If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                            pvtxb.Text = "Er10"
                        ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                            pvtxb.Text = "Er1"
                        Else
                            pvtxb.Text = ""
                        End If
                    ' The range branches are tested in order: flagged high, flagged low, plain
                    ' high, plain low, then bit 8 of DataRD(i, 133). Inside each, Er10, Er1 and
                    ' Er2 from DataRD(i, 132) take priority over the marker, so a value of 3 shows
                    ' Er1 because bit 1 is tested before bit 2.
                    Case 2 To 3
                        ' In a bitwise And, True converts to -1, so pv > DispHeight And (STATUS(i)
                        ' And UP_bit) gives UP_bit (true) only when both hold. And does not
                        ' short-circuit, so both sides are always evaluated.
                        If pv > OCK.UDS.DispHeight And (STATUS(i) And UP_bit) Then
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                pvtxb.Text = "----U"
                            End If
                        ElseIf pv < OCK.UDS.DispLow And (STATUS(i) And DOWN_bit) Then
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                pvtxb.Text = "----D"
                            End If
                        ElseIf pv > OCK.UDS.DispHeight Then
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                pvtxb.Text = "----U"
                            End If
                        ElseIf pv < OCK.UDS.DispLow Then
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                pvtxb.Text = "----D"
                            End If
                        ElseIf (CLng(DataRD(i, 133)) And 8) <> 0 Then
                            ' Reached only when pv lies within DispLow to DispHeight inclusive and
                            ' bit 8 of DataRD(i, 133) is set; the error codes still override Er20.
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                pvtxb.Text = "Er20"
                            End If
                        Else
                            If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                                pvtxb.Text = "Er10"
                            ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                                pvtxb.Text = "Er1"
                            ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                                pvtxb.Text = "Er2"
                            Else
                                If Copytflg(i) Or LoadflgCH(i) Then
                                    ' An in-range PV with no error bits shows the formatted text
                                    ' itself, produced again with the last argument True instead
                                    ' of reusing pv.
                                    pvtxb.Text = MakeText1(120, DataRD(i, 119), True)
                                Else
                                    pvtxb.Text = MakeText(120, DataRD(i, 119), True)
                                End If
                            End If
                        End If

                End Select
                ' Whatever the sub-case, the banner stays hidden while output is off.
                uplbl.Visible = False
            Else
                ' With output on, the same range and error ladder as the 2-to-3 case applies
                ' whatever DataRD(i, 98) holds; the two ladders are separate copies, so editing
                ' one leaves the other unchanged.
                If pv > OCK.UDS.DispHeight And (STATUS(i) And UP_bit) Then
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        pvtxb.Text = "----U"
                    End If
                ElseIf pv < OCK.UDS.DispLow And (STATUS(i) And DOWN_bit) Then
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        pvtxb.Text = "----D"
                    End If
                ElseIf pv > OCK.UDS.DispHeight Then
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        pvtxb.Text = "----U"
                    End If
                ElseIf pv < OCK.UDS.DispLow Then
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        pvtxb.Text = "----D"
                    End If
                ElseIf (CLng(DataRD(i, 133)) And 8) <> 0 Then
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        pvtxb.Text = "Er20"
                    End If
                Else
                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        pvtxb.Text = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        pvtxb.Text = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        pvtxb.Text = "Er2"
                    Else
                        If Copytflg(i) Or LoadflgCH(i) Then
                            pvtxb.Text = MakeText1(120, DataRD(i, 119), True)
                        Else
                            pvtxb.Text = MakeText(120, DataRD(i, 119), True)
                        End If
                    End If
                End If
                ' The banner is suppressed when DataRD(i, 134) exceeds 6 while DataRD(i, 140) is
                ' 0. Otherwise the Err_STATUS bits are tested as 64, then 16, then 32, so a value
                ' of 48 shows errtext0, not errtext1.
                If DataRD(i, 134) > 6 AndAlso DataRD(i, 140) = 0 Then
                    uplbl.Visible = False
                ElseIf (Err_STATUS(i) And 64) <> 0 Then
                    uplbl.Visible = True
                    uplbl.Text = My.Resources.errtext2
                    uplbl.BackColor = UPColor
                ElseIf (Err_STATUS(i) And 16) <> 0 Then
                    uplbl.Visible = True
                    uplbl.BackColor = UPColor
                    uplbl.Text = My.Resources.errtext0
                ElseIf (Err_STATUS(i) And 32) <> 0 Then
                    uplbl.Visible = True
                    uplbl.Text = My.Resources.errtext1
                    uplbl.BackColor = UPColor
                Else
                    uplbl.Visible = False
                End If
            End If
        End If

        'Up
        If (STATUS2(i) And USB_bit) <> 0 Then
            ' SV is blanked in six situations, tested in this order: USB, DataKB(i, 122),
            ' communication error, output off, DataRD(i, 101) equal to 2 while run_bit is clear,
            ' and DataRD(i, 107) equal to 1.
            svtxb.Text = ""
        ElseIf DataKB(i, 122) = True Then
            svtxb.Text = ""
        ElseIf onlining_error(i) Then
            svtxb.Text = ""
        ElseIf (STATUS2(i) And outoff_bit) <> 0 Then
            svtxb.Text = ""
        ElseIf DataRD(i, 101) = 2 And (STATUS2(i) And run_bit) = 0 Then
            svtxb.Text = ""
        ElseIf DataRD(i, 107) = 1 Then
            svtxb.Text = ""
        Else
            If Copytflg(i) Or LoadflgCH(i) Then
                svtxb.Text = MakeText1(123, DataRD(i, 122), True)
            Else
                svtxb.Text = MakeText(123, DataRD(i, 122), True)
            End If
        End If
        'ATAR
        If (STATUS(i) And AT_bit) Then
            ' The button colour follows AT_bit alone, while its caption and BCSText(32) also
            ' depend on ATS_bit, DataRD(i, 32) and whether OCK.PID equals Ecst._PID.
            rectanglebut(atbut, "Button_BCx_yellow_large")
        Else
            rectanglebut(atbut, "Button_BCx_gray_s")
        End If
        If (STATUS(i) And AT_bit) Then
            If (STATUS(i) And ATS_bit) Then
                If atbut.Text <> "AT_S" Then atbut.Text = "AT_S"
                ' The empty Then branch leaves BCSText(32) untouched during copy or load;
                ' otherwise it is written only when its text differs, as is the button caption
                ' above.
                If Copytflg(i) Or LoadflgCH(i) Then
                ElseIf BCSText(32).Text <> My.Resources.Selmsg181 Then
                    BCSText(32).Text = My.Resources.Selmsg181
                End If
            Else
                If OCK.PID = Ecst._PID Then
                    If atbut.Text <> "AT" Then atbut.Text = "AT"

                    If Copytflg(i) Or LoadflgCH(i) Then
                    ElseIf BCSText(32).Text <> My.Resources.Selmsg180 Then
                        BCSText(32).Text = My.Resources.Selmsg180
                    End If
                Else
                    If atbut.Text <> "AR" Then atbut.Text = "AR"

                    If Copytflg(i) Or LoadflgCH(i) Then
                    ElseIf BCSText(32).Text <> My.Resources.Selmsg183 Then
                        BCSText(32).Text = My.Resources.Selmsg183
                    End If
                End If
            End If
        Else
            ' With AT_bit clear, a stored DataRD(i, 32) of 2 still shows AT_S and Selmsg181.
            If DataRD(i, 32) = 2 Then
                If atbut.Text <> "AT_S" Then atbut.Text = "AT_S"

                If Copytflg(i) Or LoadflgCH(i) Then
                ElseIf BCSText(32).Text <> My.Resources.Selmsg181 Then
                    BCSText(32).Text = My.Resources.Selmsg181
                End If
            Else

                If OCK.PID = Ecst._PID Then
                    If atbut.Text <> "AT" Then atbut.Text = "AT"

                    If Copytflg(i) Or LoadflgCH(i) Then
                    Else
                        If BCSText(32).Text <> My.Resources.Selmsg179 Then
                            BCSText(32).Text = My.Resources.Selmsg179
                        End If

                        ' Outside copy or load, DataRD(i, 32) is kept in step with AT_bit. Because
                        ' AT_bit is clear in this branch, a stored 1 is reset to 0, while 0 and
                        ' other values are left as they are.
                        If DataRD(i, 32) = 0 And (STATUS(i) And AT_bit) Then
                            DataRD(i, 32) = 1
                        ElseIf DataRD(i, 32) = 1 And (STATUS(i) And AT_bit) = 0 Then
                            DataRD(i, 32) = 0
                        End If
                    End If
                Else
                    If atbut.Text <> "AR" Then atbut.Text = "AR"

                    If Copytflg(i) Or LoadflgCH(i) Then
                    Else
                        If BCSText(32).Text <> My.Resources.Selmsg182 Then
                            BCSText(32).Text = My.Resources.Selmsg182
                        End If

                        If DataRD(i, 32) = 0 And (STATUS(i) And AT_bit) Then
                            DataRD(i, 32) = 1
                        ElseIf DataRD(i, 32) = 1 And (STATUS(i) And AT_bit) = 0 Then
                            DataRD(i, 32) = 0
                        End If
                    End If
                End If
            End If
        End If

        'holdbutton Lamp
        If (STATUS2(i) And hold_bit) <> 0 Then
            rectanglebut(holdbut, "Button_BCx_green_large")
        Else
            rectanglebut(holdbut, "Button_BCx_gray_s")
        End If

        'Auto button
        If (STATUS2(i) And manuauto_bit) Then
            ' Any nonzero mask result counts as True here; autobut shows msg042 when manuauto_bit
            ' is set and msg041 otherwise.
            rectanglebut(autobut, "Button_BCx_green_large")
            autobut.Text = My.Resources.msg042
        Else
            rectanglebut(autobut, "Button_BCx_gray_s")
            autobut.Text = My.Resources.msg041
        End If

        'Event lamp
        If (STATUS(i) And 1) <> 0 Then
            ' Bits of STATUS(i) map one to one onto lamps: 1 to out1, 2 to out2, 4 to evt1, 8 to
            ' evt2, 2048 to hb and 4096 to lp. For example, STATUS 2053 (2048+4+1) lights out1,
            ' evt1 and hb.
            out1lbl.BackColor = ONColor
        Else
            out1lbl.BackColor = Color.White
        End If

        If (STATUS(i) And 2) <> 0 Then
            out2lbl.BackColor = ONColor_yellow
        Else
            out2lbl.BackColor = Color.White
        End If

        If (STATUS(i) And 4) <> 0 Then
            evt1lbl.BackColor = Color.Red
        Else
            evt1lbl.BackColor = Color.White
        End If

        If (STATUS(i) And 8) <> 0 Then
            evt2lbl.BackColor = Color.Red
        Else
            evt2lbl.BackColor = Color.White
        End If

        If (STATUS(i) And 2048) <> 0 Then
            hblbl.BackColor = Color.Red
        Else
            hblbl.BackColor = Color.White
        End If

        If (STATUS(i) And 4096) <> 0 Then
            lplbl.BackColor = Color.Red
        Else
            lplbl.BackColor = Color.White
        End If

        'MV1 MV2
        If (STATUS2(i) And USB_bit) <> 0 Then
            ' MV1, MV2, CT1 and CT2 share one blanking rule: USB, their own DataKB flag, or a
            ' communication error clears the field. Unlike SV, output off does not blank them.
            mv1txb.Text = ""
        ElseIf DataKB(i, 120) = True Then
            mv1txb.Text = ""
        ElseIf onlining_error(i) Then
            mv1txb.Text = ""
        Else
            If Copytflg(i) Or LoadflgCH(i) Then
                mv1txb.Text = MakeText1(121, DataRD(i, 120), True)
            Else
                mv1txb.Text = MakeText(121, DataRD(i, 120), True)
            End If
        End If

        If (STATUS2(i) And USB_bit) <> 0 Then
            mv2txb.Text = ""
        ElseIf DataKB(i, 121) = True Then
            mv2txb.Text = ""
        ElseIf onlining_error(i) Then
            mv2txb.Text = ""
        Else
            If Copytflg(i) Or LoadflgCH(i) Then
                c = MakeText1(122, DataRD(i, 121), True)
            Else
                c = MakeText(122, DataRD(i, 121), True)
            End If

            ' MV2 gets a leading minus unless the formatted text is exactly 0.0, so 12.5 becomes
            ' -12.5; any other spelling of zero, such as 0.00, would also get the sign.
            If c = "0.0" Then
                mv2txb.Text = c
            Else
                mv2txb.Text = "-" & c
            End If
        End If

        'CT1 CT2
        If (STATUS2(i) And USB_bit) <> 0 Then
            ct1txb.Text = ""
        ElseIf DataKB(i, 127) = True Then
            ct1txb.Text = ""
        ElseIf onlining_error(i) Then
            ct1txb.Text = ""
        Else
            If Copytflg(i) Or LoadflgCH(i) Then
                ct1txb.Text = MakeText1(128, DataRD(i, 127), True)
            Else
                ct1txb.Text = MakeText(128, DataRD(i, 127), True)
            End If
        End If

        If (STATUS2(i) And USB_bit) <> 0 Then
            ct2txb.Text = ""
        ElseIf DataKB(i, 128) = True Then
            ct2txb.Text = ""
        ElseIf onlining_error(i) Then
            ct2txb.Text = ""
        Else
            If Copytflg(i) Or LoadflgCH(i) Then
                ct2txb.Text = MakeText1(129, DataRD(i, 128), True)
            Else
                ct2txb.Text = MakeText(129, DataRD(i, 128), True)
            End If
        End If

        'Step
        If DataKB(i, 125) = True Then
            ' A step of 0 after Val is shown as blank, and any other value as Val's Double turned
            ' into text, e.g. 3.
            steptxb.Text = ""
        ElseIf Val(DataRD(i, 125)) = 0 Then
            steptxb.Text = ""
        Else
            steptxb.Text = Val(DataRD(i, 125))
        End If

        'repeatno
        If DataKB(i, 126) = True Then
            repeatnotxb.Text = ""
        ElseIf (STATUS2(i) And run_bit) <> 0 Then
            ' While running, the repeat field shows DataRD(i, 126) over DataRD(i, 97), e.g. 3/10;
            ' when stopped it is blank.
            repeatnotxb.Text = Val(DataRD(i, 126)) & "/" & Val(DataRD(i, 97))
        Else
            repeatnotxb.Text = ""
        End If

        'time
        If DataKB(i, 124) = True Then
            timetxb.Text = ""
        ElseIf DataRD(i, 124) = -1I Then
            ' A raw time of -1 is shown as four dashes instead of being formatted.
            timetxb.Text = "----"
        Else
            If (Copytflg(i) Or LoadflgCH(i)) Then
                timetxb.Text = MakeText1(125, DataRD(i, 124), True)
            Else
                timetxb.Text = MakeText(125, DataRD(i, 124), True)
            End If
        End If

        'プログラム残時間
        If (DataRD(i, 101) = 0) Then
            ' DataRD(i, 101) values 0 and 1 both show msg040; any other value, including the 2
            ' that blanks SV and turns the remote lamp off, shows msg039.
            proglbl.Text = My.Resources.msg040
        ElseIf (DataRD(i, 101) = 1) Then
            proglbl.Text = My.Resources.msg040
        Else
            proglbl.Text = My.Resources.msg039
        End If

        'run
        If (STATUS2(i) And run_bit) <> 0 Then
            ' run_bit drives the button, the text colour and the caption together; when it is
            ' clear, the caption falls back to msg078 or msg044.
            rectanglebut(runbut, "Button_BCx_green_large")
            runtxb.BackColor = Color.Cyan
            runtxb.Text = My.Resources.msg043
        Else
            rectanglebut(runbut, "Button_BCx_gray1")
            runtxb.BackColor = Color.White
            ' Pend_bit is the Short -32768 (&H8000S). The same mask also drives the END lamp below.
            If STATUS2(i) And Pend_bit Then
                runtxb.Text = My.Resources.msg078
            Else
                runtxb.Text = My.Resources.msg044
            End If
        End If
        'OutputLamp
        If (STATUS2(i) And outoff_bit) <> 0 Then
            rectanglebut(outoffbut, "Button_BCx_green_large")
        Else
            rectanglebut(outoffbut, "Button_BCx_gray1")
        End If

        'WAITLamp

        If (STATUS2(i) And wait_bit) <> 0 Then
            waitlbl.BackColor = ONColor
        Else
            waitlbl.BackColor = Color.White
        End If

        'ENDLamp
        If (STATUS2(i) And Pend_bit) <> 0 Then
            ptendlbl.BackColor = ONColor
        Else
            ptendlbl.BackColor = Color.White
        End If

        ''remoteLamp
        If DataRD(i, 101) = 2 Then
            ' A DataRD(i, 101) of 2 turns the remote lamp off before any OPUSENew test.
            remotelbl.Text = My.Resources.Selmsg116
            remotelbl.BackColor = Color.White
        ElseIf (OPUSENew(i) And 1) <> 0 AndAlso (OPUSENew(i) And 512) <> 0 AndAlso (OPUSENew(i) And 1024) <> 0 AndAlso (OPUSENew(i) And 32) = 0 Then

            ' This path needs OPUSENew bits 1, 512 and 1024 set and bit 32 clear. An input given
            ' code 7 in DataRD(i, 81) or DataRD(i, 82) is lit only while its STATUS2 bit (1 or 2)
            ' is on; when neither input has code 7, DataRD(i, 87) decides.
            If (DataRD(i, 81) = 7 Or DataRD(i, 82) = 7) Then

                ' The expression evaluates left to right: True becomes -1, so with STATUS2 = 3 it
                ' gives -1 And 3 = 3, then 3 And 1 = 1, which is nonzero and therefore True. A
                ' False comparison gives 0 whatever STATUS2 holds.
                If (DataRD(i, 81) = 7) And STATUS2(i) And 1 Then
                    remotelbl.Text = My.Resources.Selmsg117
                    remotelbl.BackColor = ONColor_yellow
                ElseIf (DataRD(i, 82) = 7) And STATUS2(i) And 2 Then
                    remotelbl.Text = My.Resources.Selmsg117
                    remotelbl.BackColor = ONColor_yellow
                Else
                    remotelbl.Text = My.Resources.Selmsg116
                    remotelbl.BackColor = Color.White
                End If
            Else
                If DataRD(i, 87) = 0 Then
                    remotelbl.Text = My.Resources.Selmsg116
                    remotelbl.BackColor = Color.White
                Else
                    remotelbl.Text = My.Resources.Selmsg117
                    remotelbl.BackColor = ONColor_yellow
                End If
            End If

        Else
            ' Without the full OPUSENew combination, only DataRD(i, 87) matters: 0 shows Selmsg116
            ' on white and any other value Selmsg117 on yellow.
            If DataRD(i, 87) = 0 Then
                remotelbl.Text = My.Resources.Selmsg116
                remotelbl.BackColor = Color.White
            Else
                remotelbl.Text = My.Resources.Selmsg117
                remotelbl.BackColor = ONColor_yellow
            End If
        End If

        ' The Ihold lamp uses the same per-input pattern with code 11 and is gated only by
        ' OPUSENew bit 1. DataRD(i, 81) pairs with STATUS2 bit 1 and DataRD(i, 82) with bit 2, and
        ' with bit 1 clear the lamp is always white.
        If (OPUSENew(i) And 1) Then
            If DataRD(i, 81) = 11 And STATUS2(i) And 1 Then
                Iholdlbl.BackColor = ONColor_yellow

            ElseIf DataRD(i, 82) = 11 And STATUS2(i) And 2 Then
                Iholdlbl.BackColor = ONColor_yellow
            Else
                Iholdlbl.BackColor = Color.White
            End If
        Else
            Iholdlbl.BackColor = Color.White
        End If

    End Sub

#End Region

End Class
