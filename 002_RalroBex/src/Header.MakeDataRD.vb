' Writes one edited setting item into row SetNo of the shared DataRD table, then re-derives
' dependent columns so the row stays consistent. Item number Kmk is one-based, so item k lands in
' column k-1, and Com_Skc is indexed the same way and supplies the default that column k-1 is
' reset from. Items 34 and 50 take their own branch and never reach the rest. Every other item
' passes a guard and then a Select Case whose rules clamp related columns, copy defaults, or
' recompute spans from the four-entries-per-sensor InpSens table. Some rules also refresh the
' shared OCK.UDS fields, graphupdate_flg and MainDisp labels.
Imports Microsoft.VisualBasic

Imports ShinkoTechChart
Imports System.Windows.Forms
Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime

Partial Module Header

    '*****************************************************************************
    '* ﾆｭｰｼｽﾃﾑｸﾞﾗﾌｨｯｸ関係
    '*****************************************************************************
    Sub MakeDataRD(ByVal Kmk As Short, ByVal Data As Short)
        ' ****************************************************************
        ' **  機能 : RAMﾃﾞｰﾀ、印刷用DataﾃﾞｰﾀのSetNo行のKmk列に
        ' **      : Dataをセットする。
        ' **  備考 : 条件によっては他の値もセットする。
        ' ****************************************************************
        If Kmk = 34 Then
            ' Item 34 (column 33) adjusts spans only when it changes between zero and nonzero;
            ' this branch handles zero to nonzero.
            If Data <> 0 AndAlso DataRD(SetNo, 33) = 0 Then   'ﾛｰ入力ｽﾊﾟﾝ(Kmk32)=0
                DataRD(SetNo, Kmk - 1) = Data
                ' Masking with &H18 and dividing by 8 extracts bits 3-4 as 0 to 3, e.g. &H10 gives
                ' 2, which skips the column 104 adjustment.
                If (Var_declare.SETTYPENew(SetNo) And &H18) / &H8 <> &H2 Then  'ﾛｰ位置=なし
                    ' Clamps column 104 into [column 40 * 10, column 39 * 10], testing the upper
                    ' bound first, e.g. column 39 = 100 and column 104 = 1500 gives 1000. If the
                    ' bounds cross, a value above the upper bound still ends at the upper bound.
                    If DataRD(SetNo, 104) > DataRD(SetNo, 39) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ > 上限入力値*10
                        DataRD(SetNo, 104) = DataRD(SetNo, 39) * 10    'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝上限入力値*10
                    ElseIf DataRD(SetNo, 104) < DataRD(SetNo, 40) * 10 Then     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ < 下限入力値*10
                        DataRD(SetNo, 104) = DataRD(SetNo, 40) * 10     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝下限入力値*10
                    End If
                End If
                ' Bits 5-6 of the same SETTYPENew entry (mask &H60, divide by &H20) decide whether
                ' column 105 is adjusted.
                If (Var_declare.SETTYPENew(SetNo) And &H60) / &H20 <> &H2 Then  '制御入力種別=なし
                    ' Column 105 is governed by column 49's current state, not by the column 33
                    ' value just written. A zero column 49 snaps it to 1000 or 0 instead of
                    ' clamping it.
                    If DataRD(SetNo, 49) = 0 Then  'HI入力ｽﾊﾟﾝ=0
                        If DataRD(SetNo, 105) > 0 Then     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ>0
                            DataRD(SetNo, 105) = 1000   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=1000
                        Else                'ｸﾞﾗﾌ上限ｽﾊﾟﾝ<=0
                            DataRD(SetNo, 105) = 0     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=0
                        End If
                    ElseIf DataRD(SetNo, 105) > DataRD(SetNo, 51) * 10 Then     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ > 上限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 51) * 10     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝上限入力値*10
                    ElseIf DataRD(SetNo, 105) < DataRD(SetNo, 52) * 10 Then     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ < 下限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 52) * 10     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝下限入力値*10
                    End If
                    ' Ends here; when the bit field is 2, control also falls out of the If chain
                    ' to the end of the Sub, so item 34 never reaches the guard or the Select
                    ' Case.
                    Exit Sub
                End If
            ElseIf Data = 0 AndAlso DataRD(SetNo, 33) <> 0 Then   'ﾛｰ入力ｽﾊﾟﾝ(Kmk32)=0
                DataRD(SetNo, Kmk - 1) = Data
                If (Var_declare.SETTYPENew(SetNo) And &H18) / &H8 <> &H2 Then  'ﾛｰ位置=なし
                    If DataRD(SetNo, 104) > 0 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ>0
                        DataRD(SetNo, 104) = 1000   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=1000
                    Else                'ｸﾞﾗﾌ上限ｽﾊﾟﾝ<=0
                        DataRD(SetNo, 104) = 0 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=0
                    End If
                End If
                If (Var_declare.SETTYPENew(SetNo) And &H60) / &H20 <> &H2 Then  '制御入力種別=なし
                    If DataRD(SetNo, 105) > 0 Then     'ｸﾞﾗﾌ上限ｽﾊﾟﾝ>0
                        DataRD(SetNo, 105) = 1000   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=1000
                    Else                'ｸﾞﾗﾌ上限ｽﾊﾟﾝ<=0
                        DataRD(SetNo, 105) = 0 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=0
                    End If
                    Exit Sub
                End If
            Else
                ' Same-state edits (zero to zero, or nonzero such as 50 to nonzero such as 80)
                ' just store the value with no span change.
                DataRD(SetNo, Kmk - 1) = Data
                Exit Sub
            End If
        ElseIf Kmk = 50 Then
            ' Item 50 (column 49) follows the item 34 pattern but touches only column 105, clamped
            ' by columns 51/52 or snapped on a change to zero.
            If Data <> 0 AndAlso DataRD(SetNo, 49) = 0 Then   'HI入力ｽﾊﾟﾝ=0
                DataRD(SetNo, Kmk - 1) = Data
                If (Var_declare.SETTYPENew(SetNo) And &H60) / &H20 <> &H2 Then  '制御入力種別=なし
                    If DataRD(SetNo, 105) > DataRD(SetNo, 51) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ > 上限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 51) * 10 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝上限入力値*10
                    ElseIf DataRD(SetNo, 105) < DataRD(SetNo, 52) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ < 下限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 52) * 10   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝下限入力値*10
                    End If
                    Exit Sub
                End If
            ElseIf Data = 0 AndAlso DataRD(SetNo, 49) <> 0 Then   'HI入力ｽﾊﾟﾝ=0
                DataRD(SetNo, Kmk - 1) = Data
                If (Var_declare.SETTYPENew(SetNo) And &H60) / &H20 <> &H2 Then  '制御入力種別=なし
                    If DataRD(SetNo, 105) > 0 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ>0
                        DataRD(SetNo, 105) = 1000   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=1000
                    Else                'ｸﾞﾗﾌ上限ｽﾊﾟﾝ<=0
                        DataRD(SetNo, 105) = 0 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ=0
                    End If
                    Exit Sub
                End If
            Else
                DataRD(SetNo, Kmk - 1) = Data
                Exit Sub
            End If
        Else
            ' Guard: when column 134 exceeds 5 and column 114 is 1, item 33 may not take the value
            ' 2. The message is shown and column 32 keeps its old value. Item 115 below enforces
            ' the same pairing from the other side.
            If DataRD(SetNo, 134) > 5 AndAlso DataRD(SetNo, 114) = 1 AndAlso Kmk = 33 AndAlso Data = 2 Then
                MsgBox(My.Resources.msgbox118, MsgBoxStyle.OkOnly, My.Resources.msg000)
            Else
                DataRD(SetNo, Kmk - 1) = Data
            End If

            ' Follow-up rules run even when the guard refused the write; no case matches item 33,
            ' so a refused write changes nothing further.
            Select Case Kmk
                ' Item 40 wrote column 39, so column 104 is capped at ten times the new value,
                ' e.g. 80 caps it at 800.
                Case 40     '下限入力値
                    If DataRD(SetNo, 104) > DataRD(SetNo, 39) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ > 上限入力値*10
                        DataRD(SetNo, 104) = DataRD(SetNo, 39) * 10   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝上限入力値*10
                    End If
                ' Item 41 wrote column 40, so column 104 is raised to at least ten times it.
                Case 41     '上限入力値
                    If DataRD(SetNo, 104) < DataRD(SetNo, 40) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ < 下限入力値*10
                        DataRD(SetNo, 104) = DataRD(SetNo, 40) * 10   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝下限入力値*10
                    End If
                ' Items 52 and 53 apply the same cap and floor to column 105, using columns 51 and
                ' 52.
                Case 52     '下限入力値
                    If DataRD(SetNo, 105) > DataRD(SetNo, 51) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ > 上限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 51) * 10   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝上限入力値*10
                    End If
                Case 53     '上限入力値
                    If DataRD(SetNo, 105) < DataRD(SetNo, 52) * 10 Then 'ｸﾞﾗﾌ上限ｽﾊﾟﾝ < 下限入力値*10
                        DataRD(SetNo, 105) = DataRD(SetNo, 52) * 10   'ｸﾞﾗﾌ上限ｽﾊﾟﾝ＝下限入力値*10

                    End If
                ' Item 72 wrote the sensor index into column 71. The block then reloads
                ' sensor-dependent columns from InpSens and defaults, refreshes OCK.UDS and
                ' requests a graph redraw.
                Case 72
                    Dim OCK_set As Short
                    graphupdate_flg = True
                    OCK_set = DataRD(SetNo, 71)
                    ' InpSens keeps four entries per sensor; offset +1 goes to column 72 and
                    ' offset +0 to column 73, e.g. sensor 3 reads entries 13 and 12.
                    DataRD(SetNo, 72) = InpSens(OCK_set * 4 + 1)
                    DataRD(SetNo, 73) = InpSens(OCK_set * 4 + 0)

                    ' Copies defaults into columns 0-31, skipping kkk 7, 10, ... 31, so columns 6,
                    ' 9, 12, ... 30 keep their current values.
                    For kkk As Short = 1 To 32
                        If kkk = 7 Or kkk = 10 Or kkk = 13 Or kkk = 16 Or kkk = 19 Or kkk = 22 Or kkk = 25 Or kkk = 28 Or kkk = 31 Then

                        Else
                            DataRD(SetNo, kkk - 1) = Com_Skc(kkk)
                        End If
                    Next kkk

                    ' Further single columns are reset from their defaults, each column c taking
                    ' Com_Skc(c + 1).
                    DataRD(SetNo, 55) = Com_Skc(56)
                    DataRD(SetNo, 56) = Com_Skc(57)
                    DataRD(SetNo, 61) = Com_Skc(62)
                    DataRD(SetNo, 62) = Com_Skc(63)
                    DataRD(SetNo, 42) = Com_Skc(43)
                    DataRD(SetNo, 43) = Com_Skc(44)
                    DataRD(SetNo, 95) = Com_Skc(96)
                    DataRD(SetNo, 69) = Com_Skc(70)
                    DataRD(SetNo, 70) = Com_Skc(71)
                    DataRD(SetNo, 85) = Com_Skc(86)
                    DataRD(SetNo, 88) = Com_Skc(89)
                    DataRD(SetNo, 37) = Com_Skc(38)
                    DataRD(SetNo, 76) = Com_Skc(77)
                    DataRD(SetNo, 77) = Com_Skc(78)
                    DataRD(SetNo, 46) = Com_Skc(47)


                    ' Column 45 is chosen by sensor group; an index outside 0-35 leaves column 45
                    ' unchanged.
                    Select Case OCK_set
                        Case 30, 31, 32, 33, 34, 35
                            DataRD(SetNo, 45) = 0
                        Case 0, 2, 3, 4, 5, 6, 8, 9, 10, 13, 14
                            DataRD(SetNo, 45) = 20
                        Case 1, 7, 11, 12
                            DataRD(SetNo, 45) = 200
                        Case 15, 17, 18, 19, 20, 21, 23, 24, 25, 28, 29
                            DataRD(SetNo, 45) = 40
                        Case 16, 22, 26, 27
                            DataRD(SetNo, 45) = 400
                    End Select

                    OCK.UDS.sensor = OCK_set
                    ' Point is the decimal-place count applied to InpSens raw values. Sensors
                    ' 30-35 take it from column 74, the groups given 200 or 400 above use 1, and
                    ' the rest use 0.
                    Select Case OCK_set     '小数点位置
                        Case 30, 31, 32, 33, 34, 35
                            OCK.UDS.Point = DataRD(SetNo, 74)
                        Case 1, 7, 11, 12, 16, 22, 26, 27
                            OCK.UDS.Point = 1
                        Case Else
                            OCK.UDS.Point = 0
                    End Select
                    ' Raw values are scaled down by 10^Point, e.g. raw -2000 and 13720 with Point
                    ' 1 give RatedLow -200.0, RatedHeight 1372.0 and InputSpan 1572.0.
                    OCK.UDS.RatedLow = InpSens(OCK_set * 4) / 10 ^ OCK.UDS.Point
                    OCK.UDS.RatedHeight = InpSens(OCK_set * 4 + 1) / 10 ^ OCK.UDS.Point
                    OCK.UDS.InputSpan = OCK.UDS.RatedHeight - OCK.UDS.RatedLow

                    '指示範囲を変えたらｸﾞﾗﾌ上限ｽﾊﾟﾝ等を変更する
                    If DataRD(SetNo, 107) = 1 Then
                        ' With column 107 set to 1, the span columns take the sensor's full range
                        ' back in raw units (1572.0 * 10 = 15720 in the example), except sensors
                        ' 30-35, which get 1000.
                        Select Case OCK_set     '入力センサの種類によって、初期値を変える
                            Case 30, 31, 32, 33, 34, 35
                                DataRD(SetNo, 33) = 1000
                                DataRD(SetNo, 49) = 1000

                            Case Else
                                DataRD(SetNo, 33) = OCK.UDS.InputSpan * 10 ^ OCK.UDS.Point
                                DataRD(SetNo, 49) = OCK.UDS.InputSpan * 10 ^ OCK.UDS.Point
                        End Select

                        ' Columns 0-5 and 8, 11, ... 29 are set to the rated low in raw units,
                        ' e.g. -200.0 * 10 = -2000.
                        For kkk As Short = 1 To 6
                            DataRD(SetNo, kkk - 1) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        Next

                        DataRD(SetNo, 8) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 11) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 14) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 17) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 20) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 23) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 26) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 29) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point

                        ' The surviving kkk values 8, 11, ... 32 restore columns 7, 10, ... 31
                        ' from defaults and leave the rated-low columns just written untouched.
                        For kkk As Short = 8 To 32
                            If kkk = 9 Or kkk = 12 Or kkk = 15 Or kkk = 18 Or kkk = 21 Or kkk = 24 Or kkk = 27 Or kkk = 30 Or kkk = 10 Or kkk = 13 Or kkk = 16 Or kkk = 19 Or kkk = 22 Or kkk = 25 Or kkk = 28 Or kkk = 31 Then
                            Else
                                DataRD(SetNo, kkk - 1) = Com_Skc(kkk)
                            End If
                        Next kkk


                    Else

                        ' Otherwise columns 33 and 49 get fixed per-group values, and the same
                        ' default copy as above is repeated.
                        Select Case OCK_set     '入力センサの種類によって、初期値を変える
                            Case 30, 31, 32, 33, 34, 35
                                DataRD(SetNo, 33) = 25
                                DataRD(SetNo, 49) = 25
                            Case 0, 2, 3, 4, 5, 6, 8, 9, 10, 13, 14
                                DataRD(SetNo, 33) = 10
                                DataRD(SetNo, 49) = 10
                            Case 1, 7, 11, 12
                                DataRD(SetNo, 33) = 100
                                DataRD(SetNo, 49) = 100
                            Case 15, 17, 18, 19, 20, 21, 23, 24, 25, 28, 29
                                DataRD(SetNo, 33) = 20
                                DataRD(SetNo, 49) = 20
                            Case 16, 22, 26, 27
                                DataRD(SetNo, 33) = 200
                                DataRD(SetNo, 49) = 200
                        End Select

                        For kkk As Short = 1 To 32
                            If kkk = 7 Or kkk = 10 Or kkk = 13 Or kkk = 16 Or kkk = 19 Or kkk = 22 Or kkk = 25 Or kkk = 28 Or kkk = 31 Then
                            Else
                                DataRD(SetNo, kkk - 1) = Com_Skc(kkk)
                            End If
                        Next kkk
                    End If

                    ' Columns 78 and 79 mirror columns 72 and 73 using the same InpSens offsets.
                    DataRD(SetNo, 78) = InpSens(OCK_set * 4 + 1)
                    DataRD(SetNo, 79) = InpSens(OCK_set * 4 + 0)
                    ' Column 90 selects how columns 91/92 are filled: mode 2 leaves them as they
                    ' are here, mode 3 derives them from the displayed range, and any other value
                    ' uses the sensor's raw rated limits.
                    If DataRD(SetNo, 90) = 2 Then

                    ElseIf DataRD(SetNo, 90) = 3 Then
                        Dim Low As Single
                        Dim High As Single

                        Low = MakeText(DISNO.DISPLAY73, DataRD(SetNo, 72), False)
                        High = MakeText(DISNO.DISPLAY74, DataRD(SetNo, 73), False)

                        If High < Low Then
                            ' The range width is taken as a positive magnitude whichever end is
                            ' larger, then put into raw units; column 92 is its negative, e.g. 0.0
                            ' to 150.0 with Point 1 gives 1500 and -1500.
                            DataRD(SetNo, 91) = (Low - High) * 10 ^ OCK.UDS.Point
                        Else
                            DataRD(SetNo, 91) = (High - Low) * 10 ^ OCK.UDS.Point
                        End If


                        DataRD(SetNo, 92) = -DataRD(SetNo, 91) '(ENT-LOW)
                    Else
                        DataRD(SetNo, 91) = InpSens(OCK_set * 4 + 1) '(ENT-HIGH)
                        DataRD(SetNo, 92) = InpSens(OCK_set * 4)    '(ENT-LOW)
                    End If


                ' Item 73 wrote column 72. Columns 0-5 and 8, 11, ... 29 are lowered to it when
                ' they exceed it, making it a ceiling for those columns.
                Case 73
                    Dim Low As Single
                    Dim High As Single
                    For kkk As Short = 1 To 6
                        If Val(DataRD(SetNo, 72)) < Val(DataRD(SetNo, kkk - 1)) Then
                            DataRD(SetNo, kkk - 1) = DataRD(SetNo, 72)
                        End If
                    Next

                    ' Only the listed kkk values act, reaching columns 8, 11, ... 29, the same set
                    ' that item 72 fills with the rated low.
                    For kkk As Short = 9 To 30
                        If kkk = 9 Or kkk = 12 Or kkk = 15 Or kkk = 18 Or kkk = 21 Or kkk = 24 Or kkk = 27 Or kkk = 30 Then
                            If Val(DataRD(SetNo, 72)) < Val(DataRD(SetNo, kkk - 1)) Then
                                DataRD(SetNo, kkk - 1) = DataRD(SetNo, 72)
                            End If
                        End If
                    Next

                    Low = MakeText(DISNO.DISPLAY73, DataRD(SetNo, 72), False)
                    High = MakeText(DISNO.DISPLAY74, DataRD(SetNo, 73), False)

                    ' When the two displayed ends are reversed (High < Low), column 95 is only
                    ' capped at Low. Otherwise it is clamped into [Low, High], e.g. 200 with range
                    ' 0-150 becomes 150.
                    If High < Low Then
                        If Val(DataRD(SetNo, 95)) > Low Then
                            DataRD(SetNo, 95) = Low
                        End If
                    Else
                        If Val(DataRD(SetNo, 95)) > High Then
                            DataRD(SetNo, 95) = High
                        End If

                        If Val(DataRD(SetNo, 95)) < Low Then
                            DataRD(SetNo, 95) = Low
                        End If
                    End If

                    ' In mode 3, column 91 is capped at the range width and column 92 floored at
                    ' its negative, both in raw units.
                    If DataRD(SetNo, 90) = 3 Then
                        If High < Low Then
                            If DataRD(SetNo, 91) > (Low - High) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 91) = (Low - High) * 10 ^ OCK.UDS.Point
                            End If

                            If DataRD(SetNo, 92) < -(Low - High) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 92) = -(Low - High) * 10 ^ OCK.UDS.Point '(ENT-LOW)
                            End If
                        Else
                            If DataRD(SetNo, 91) > (High - Low) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 91) = (High - Low) * 10 ^ OCK.UDS.Point
                            End If

                            If DataRD(SetNo, 92) < -(High - Low) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 92) = -(High - Low) * 10 ^ OCK.UDS.Point '(ENT-LOW)
                            End If
                        End If
                    End If
                ' Item 74 wrote column 73. The same columns are raised to it when below it, making
                ' it a floor, and column 95 is then bounded by High.
                Case 74
                    Dim Low As Single
                    Dim High As Single

                    For kkk As Short = 1 To 6
                        If Val(DataRD(SetNo, 73)) > Val(DataRD(SetNo, kkk - 1)) Then
                            DataRD(SetNo, kkk - 1) = DataRD(SetNo, 73)
                        End If
                    Next

                    For kkk As Short = 9 To 30
                        If kkk = 9 Or kkk = 12 Or kkk = 15 Or kkk = 18 Or kkk = 21 Or kkk = 24 Or kkk = 27 Or kkk = 30 Then
                            If Val(DataRD(SetNo, 73)) > Val(DataRD(SetNo, kkk - 1)) Then
                                DataRD(SetNo, kkk - 1) = DataRD(SetNo, 73)
                            End If
                        End If
                    Next

                    Low = MakeText(DISNO.DISPLAY73, DataRD(SetNo, 72), False)
                    High = MakeText(DISNO.DISPLAY74, DataRD(SetNo, 73), False)

                    ' Reversed range: column 95 is only raised to High. Normal range: it is only
                    ' capped at High.
                    If High < Low Then
                        If Val(DataRD(SetNo, 95)) < High Then
                            DataRD(SetNo, 95) = High
                        End If
                    Else
                        If Val(DataRD(SetNo, 95)) > High Then
                            DataRD(SetNo, 95) = High
                        End If
                    End If

                    ' Mode 3 re-applies the width bounds to columns 91 and 92, as for item 73.
                    If DataRD(SetNo, 90) = 3 Then
                        If High < Low Then
                            If DataRD(SetNo, 91) > (Low - High) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 91) = (Low - High) * 10 ^ OCK.UDS.Point

                            End If

                            If DataRD(SetNo, 92) < -(Low - High) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 92) = -(Low - High) * 10 ^ OCK.UDS.Point '(ENT-LOW)

                            End If
                        Else
                            If DataRD(SetNo, 91) > (High - Low) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 91) = (High - Low) * 10 ^ OCK.UDS.Point

                            End If

                            If DataRD(SetNo, 92) < -(High - Low) * 10 ^ OCK.UDS.Point Then
                                DataRD(SetNo, 92) = -(High - Low) * 10 ^ OCK.UDS.Point '(ENT-LOW)

                            End If
                        End If
                    End If
                ' Item 84 wrote column 83. Columns 55-60 return to their defaults.
                Case 84
                    DataRD(SetNo, 55) = Com_Skc(56)
                    DataRD(SetNo, 56) = Com_Skc(57)

                    For kkk As Short = 58 To 61
                        DataRD(SetNo, kkk - 1) = Com_Skc(kkk)
                    Next

                    ' When column 83 is not 18, column 106 drops its bit 0 (1 to 0, 3 to 2), as if
                    ' column 106 held one flag per item, bit 0 for item 84 and bit 1 for item 85.
                    If DataRD(SetNo, 83) <> 18 AndAlso DataRD(SetNo, 106) = 1 Then
                        DataRD(SetNo, 106) = 0
                    ElseIf DataRD(SetNo, 83) <> 18 AndAlso DataRD(SetNo, 106) = 3 Then
                        DataRD(SetNo, 106) = 2
                    End If
                ' Item 85 does the same for column 84: it resets columns 61-66 and clears bit 1 of
                ' column 106 (2 to 0, 3 to 1).
                Case 85
                    DataRD(SetNo, 61) = Com_Skc(62)
                    DataRD(SetNo, 62) = Com_Skc(63)

                    For kkk As Short = 64 To 67
                        DataRD(SetNo, kkk - 1) = Com_Skc(kkk)
                    Next

                    If DataRD(SetNo, 84) <> 18 AndAlso DataRD(SetNo, 106) = 2 Then
                        DataRD(SetNo, 106) = 0
                    ElseIf DataRD(SetNo, 84) <> 18 AndAlso DataRD(SetNo, 106) = 3 Then
                        DataRD(SetNo, 106) = 1
                    End If
                ' Item 91 wrote column 90 and recomputes columns 91/92 for the new mode. Mode 2
                ' fixes them to 1000/0 and relabels two MainDisp labels with a percent sign.
                Case 91
                    If DataRD(SetNo, 90) = 2 Then
                        DataRD(SetNo, 91) = 1000
                        DataRD(SetNo, 92) = 0
                        MainDisp.BCSLbl(92).Text = "%"
                        MainDisp.BCSLbl(93).Text = "%"
                    ElseIf DataRD(SetNo, 90) = 3 Then
                        Dim Low As Single
                        Dim High As Single

                        Low = MakeText(DISNO.DISPLAY73, DataRD(SetNo, 72), False)
                        High = MakeText(DISNO.DISPLAY74, DataRD(SetNo, 73), False)

                        If High < Low Then
                            DataRD(SetNo, 91) = (Low - High) * 10 ^ OCK.UDS.Point
                        Else
                            DataRD(SetNo, 91) = (High - Low) * 10 ^ OCK.UDS.Point
                        End If

                        DataRD(SetNo, 92) = -DataRD(SetNo, 91) '(ENT-LOW)
                    Else
                        ' The fallback relies on OCK.UDS as last filled, e.g. by item 72, and
                        ' multiplies back to raw units, e.g. 1372.0 * 10 = 13720.
                        DataRD(SetNo, 91) = OCK.UDS.RatedHeight * 10 ^ OCK.UDS.Point '(ENT-HIGH)
                        DataRD(SetNo, 92) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point    '(ENT-LOW)
                    End If

                ' Item 102 also resets column 102 from its default.
                Case 102
                    DataRD(SetNo, 102) = Com_Skc(103)

                ' Item 108 wrote column 107. Zero resets the whole row from defaults; any other
                ' value resets only the range-related columns.
                Case 108
                    If Data = 0 Then
                        Dim table_no As Integer
                        ' Before the full copy, the shared Com_Skc defaults for items 39 and 51
                        ' are rewritten (3 or 30 by bit field), so the change persists for later
                        ' resets.
                        If (Var_declare.SETTYPENew(SetNo) And &H18) / &H8 = 1 Then
                            Com_Skc(39) = 3
                        Else
                            Com_Skc(39) = 30
                        End If
                        If (Var_declare.SETTYPENew(SetNo) And &H60) / &H20 = 1 Then
                            Com_Skc(51) = 3
                        Else
                            Com_Skc(51) = 30
                        End If

                        ' Copies defaults into columns 0 to AdrNo, including column 107 itself, so
                        ' the just-written zero is replaced by its default.
                        For table_no = 0 To AdrNo
                            DataRD(SetNo, table_no) = Com_Skc(table_no + 1)
                        Next

                        graphupdate_flg = True
                    Else
                        ' OCK_set chooses the span defaults below; the rated limits come from
                        ' OCK.UDS as it stands, not from InpSens.
                        Dim OCK_set As Short
                        OCK_set = DataRD(SetNo, 71)

                        For kkk As Short = 1 To 6
                            DataRD(SetNo, kkk - 1) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        Next

                        DataRD(SetNo, 8) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 11) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point
                        DataRD(SetNo, 14) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point

                        ' Listed columns return to fixed starting values (mostly 0, with 58/64 =
                        ' 10, 39 = 100, 44 = 1). Column 90 becomes 0, so columns 91/92 take the
                        ' rated-limit form.
                        DataRD(SetNo, 34) = 0
                        DataRD(SetNo, 35) = 0
                        DataRD(SetNo, 81) = 0
                        DataRD(SetNo, 82) = 0
                        DataRD(SetNo, 83) = 0
                        DataRD(SetNo, 84) = 0
                        DataRD(SetNo, 57) = 0
                        DataRD(SetNo, 63) = 0
                        DataRD(SetNo, 60) = 0
                        DataRD(SetNo, 66) = 0
                        DataRD(SetNo, 59) = 0
                        DataRD(SetNo, 65) = 0
                        DataRD(SetNo, 58) = 10
                        DataRD(SetNo, 64) = 10
                        DataRD(SetNo, 55) = 0
                        DataRD(SetNo, 56) = 0
                        DataRD(SetNo, 61) = 0
                        DataRD(SetNo, 62) = 0
                        DataRD(SetNo, 39) = 100
                        DataRD(SetNo, 40) = 0
                        DataRD(SetNo, 42) = 0
                        DataRD(SetNo, 43) = 0
                        DataRD(SetNo, 44) = 1
                        DataRD(SetNo, 47) = 0
                        DataRD(SetNo, 69) = 0
                        DataRD(SetNo, 70) = 0
                        DataRD(SetNo, 87) = 0

                        Select Case OCK_set     '入力センサの種類によって、初期値を変える
                            Case 30, 31, 32, 33, 34, 35
                                DataRD(SetNo, 33) = 1000
                                DataRD(SetNo, 49) = 1000

                            Case Else
                                DataRD(SetNo, 33) = OCK.UDS.InputSpan * 10 ^ OCK.UDS.Point
                                DataRD(SetNo, 49) = OCK.UDS.InputSpan * 10 ^ OCK.UDS.Point
                        End Select

                        DataRD(SetNo, 37) = 0
                        DataRD(SetNo, 101) = 0
                        DataRD(SetNo, 90) = 0
                        DataRD(SetNo, 91) = OCK.UDS.RatedHeight * 10 ^ OCK.UDS.Point '(ENT-HIGH)
                        DataRD(SetNo, 92) = OCK.UDS.RatedLow * 10 ^ OCK.UDS.Point    '(ENT-LOW)
                    End If
                ' Columns 0, 1 and 5 are kept equal: editing any one of items 1, 2 or 6 copies its
                ' value into the other two.
                Case = 1
                    DataRD(SetNo, 1) = DataRD(SetNo, 0)
                    DataRD(SetNo, 5) = DataRD(SetNo, 0)
                Case = 2
                    DataRD(SetNo, 0) = DataRD(SetNo, 1)
                    DataRD(SetNo, 5) = DataRD(SetNo, 1)
                ' Pairs are mirrored both ways: items 3/9 keep columns 2 and 8 equal, 4/12 keep 3
                ' and 11, and 5/15 keep 4 and 14.
                Case = 3
                    DataRD(SetNo, 8) = DataRD(SetNo, 2)
                Case = 4
                    DataRD(SetNo, 11) = DataRD(SetNo, 3)
                Case = 5
                    DataRD(SetNo, 14) = DataRD(SetNo, 4)
                Case = 6
                    DataRD(SetNo, 0) = DataRD(SetNo, 5)
                    DataRD(SetNo, 1) = DataRD(SetNo, 5)
                Case = 9
                    DataRD(SetNo, 2) = DataRD(SetNo, 8)
                Case = 12
                    DataRD(SetNo, 3) = DataRD(SetNo, 11)
                Case = 15
                    DataRD(SetNo, 4) = DataRD(SetNo, 14)
                ' Item 75 (column 74, the decimal source for sensors 30-35) only flags a graph
                ' refresh.
                Case = 75
                    graphupdate_flg = True
                ' Item 115 enforces the guard's pairing from the other side: if the row now meets
                ' the column 134/114 condition while column 32 holds 2, column 32 is reset to 0.
                Case 115
                    If DataRD(SetNo, 134) > 5 AndAlso DataRD(SetNo, 114) = 1 AndAlso DataRD(SetNo, 32) = 2 Then
                        DataRD(SetNo, 32) = 0
                    End If
            End Select
        End If
    End Sub

End Module
