' Turns one entry's row of parameter words into derived state: the control mode and the sensor's
' decimal point and input ranges in OCK, the decimal point in DP_Point(i), and the value texts and
' unit labels on MainDisp. ParaChk and ParaChk2 read DataRD, while ParaChk1 reads DataRD_copy. All
' three overwrite the same OCK fields, so whichever runs last decides them. DataShow reads
' OCK.UDS.sensor when it picks unit labels, so one of the ParaChk routines must run for the same
' entry first, or the labels follow an old sensor. KatameChk leaves OPUSE(i) and SETTYPE(i) at
' zero.
Partial Module Header
    Public Sub KatameChk(ByVal i As Short)
        OPUSE(i) = 0
        SETTYPE(i) = 0

        If OPUSE(i) And &H1 Then OPUSE(i) = OPUSE(i) Or &H1 Else OPUSE(i) = OPUSE(i) And &HFFFFFFFE
        If OPUSE(i) And &H2 Then OPUSE(i) = OPUSE(i) Or &H2 Else OPUSE(i) = OPUSE(i) And &HFFFFFFFD
        If OPUSE(i) And &H20 Then OPUSE(i) = OPUSE(i) Or &H20 Else OPUSE(i) = OPUSE(i) And &HFFFFFFDF
        If OPUSE(i) And &H40 Then OPUSE(i) = OPUSE(i) Or &H40 Else OPUSE(i) = OPUSE(i) And &HFFFFFFBF
        If OPUSE(i) And &H80 Then OPUSE(i) = OPUSE(i) Or &H80 Else OPUSE(i) = OPUSE(i) And &HFFFFFF7F
        If OPUSE(i) And &H100 Then OPUSE(i) = OPUSE(i) Or &H100 Else OPUSE(i) = OPUSE(i) And &HFFFFFEFF
        If OPUSE(i) And &H200 Then OPUSE(i) = OPUSE(i) Or &H200 Else OPUSE(i) = OPUSE(i) And &HFFFFFDFF
        If OPUSE(i) And &H400 Then OPUSE(i) = OPUSE(i) Or &H400 Else OPUSE(i) = OPUSE(i) And &HFFFFFBFF
        If OPUSE(i) And &H800 Then OPUSE(i) = OPUSE(i) Or &H800 Else OPUSE(i) = OPUSE(i) And &HFFFFF7FF

        If SETTYPE(i) And &H1 Then SETTYPE(i) = SETTYPE(i) Or &H1 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFFE
        If SETTYPE(i) And &H2 Then SETTYPE(i) = SETTYPE(i) Or &H2 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFFD
        If SETTYPE(i) And &H4 Then SETTYPE(i) = SETTYPE(i) Or &H4 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFFB
        If SETTYPE(i) And &H8 Then SETTYPE(i) = SETTYPE(i) Or &H8 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFF7
        If SETTYPE(i) And &H10 Then SETTYPE(i) = SETTYPE(i) Or &H10 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFEF
        If SETTYPE(i) And &H20 Then SETTYPE(i) = SETTYPE(i) Or &H20 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFDF
        If SETTYPE(i) And &H40 Then SETTYPE(i) = SETTYPE(i) Or &H40 Else SETTYPE(i) = SETTYPE(i) And &HFFFFFFBF
    End Sub
    Public Sub ParaChk(ByVal i As Short)

        ' The control type comes from words 33-35, and word 33 = 0 wins over 34 and 35.
        If DataRD(i, 33) = 0 Then
            OCK.PID = Ecst._OnOff
        ElseIf DataRD(i, 34) = 0 And DataRD(i, 35) > 0 Then
            OCK.PID = Ecst._PD
        ElseIf DataRD(i, 34) > 0 And DataRD(i, 35) = 0 Then
            OCK.PID = Ecst._PI
        ElseIf DataRD(i, 34) > 0 And DataRD(i, 35) > 0 Then
            OCK.PID = Ecst._PID
        Else
            OCK.PID = Ecst._P
        End If

        Dim nSensor As Short
        ' Word 71 is the sensor code; it picks the decimal point and also indexes InpSens below.
        nSensor = DataRD(i, 71)
        OCK.UDS.sensor = nSensor
        Select Case nSensor
            ' For these codes the number of decimal places is set by the user in word 74; the
            ' codes in the next case always show one decimal place, and all other codes show none.
            Case 30, 31, 32, 33, 34, 35
                OCK.UDS.Point = DataRD(i, 74)
                DP_Point(i) = DataRD(i, 74)
            Case 1, 7, 11, 12, 16, 22, 26, 27
                OCK.UDS.Point = 1
                DP_Point(i) = 1
            Case Else '小数点なし0
                OCK.UDS.Point = 0
                DP_Point(i) = 0
        End Select
        ' InpSens holds four integers per sensor code, at nSensor*4 through nSensor*4+3, read as
        ' rated low, rated high, display low and display high, and each is divided by 10^Point;
        ' with Point 1, a stored 4000 becomes 400.0.
        OCK.UDS.RatedLow = InpSens(nSensor * 4) / 10 ^ OCK.UDS.Point
        OCK.UDS.RatedHeight = InpSens(nSensor * 4 + 1) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispLow = InpSens(nSensor * 4 + 2) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispHeight = InpSens(nSensor * 4 + 3) / 10 ^ OCK.UDS.Point
        ' The span is taken after scaling, e.g. 400.0 - (-200.0) = 600.0.
        OCK.UDS.InputSpan = OCK.UDS.RatedHeight - OCK.UDS.RatedLow
    End Sub

    ''' <summary>
    ''' Same steps as ParaChk, but every word comes from DataRD_copy instead of DataRD; DP_Point(i)
    ''' is still written.
    ''' </summary>
    Public Sub ParaChk1(ByVal i As Short)

        If DataRD_copy(i, 33) = 0 Then
            OCK.PID = Ecst._OnOff
        ElseIf DataRD_copy(i, 34) = 0 And DataRD_copy(i, 35) > 0 Then
            OCK.PID = Ecst._PD
        ElseIf DataRD_copy(i, 34) > 0 And DataRD_copy(i, 35) = 0 Then
            OCK.PID = Ecst._PI
        ElseIf DataRD_copy(i, 34) > 0 And DataRD_copy(i, 35) > 0 Then
            OCK.PID = Ecst._PID
        Else
            OCK.PID = Ecst._P
        End If

        Dim nSensor As Short
        nSensor = DataRD_copy(i, 71)
        OCK.UDS.sensor = nSensor
        Select Case nSensor
            Case 30, 31, 32, 33, 34, 35
                OCK.UDS.Point = DataRD_copy(i, 74)
                DP_Point(i) = DataRD_copy(i, 74)
            Case 1, 7, 11, 12, 16, 22, 26, 27
                OCK.UDS.Point = 1
                DP_Point(i) = 1
            Case Else '小数点なし0
                OCK.UDS.Point = 0
                DP_Point(i) = 0
        End Select
        OCK.UDS.RatedLow = InpSens(nSensor * 4) / 10 ^ OCK.UDS.Point
        OCK.UDS.RatedHeight = InpSens(nSensor * 4 + 1) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispLow = InpSens(nSensor * 4 + 2) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispHeight = InpSens(nSensor * 4 + 3) / 10 ^ OCK.UDS.Point
        OCK.UDS.InputSpan = OCK.UDS.RatedHeight - OCK.UDS.RatedLow
    End Sub

    ''' <summary>
    ''' Updates only the sensor code, decimal point and scaled ranges from DataRD; OCK.PID keeps
    ''' whatever value it already had.
    ''' </summary>
    Public Sub ParaChk2(ByVal i As Short)

        Dim nSensor As Short
        nSensor = DataRD(i, 71)
        OCK.UDS.sensor = nSensor
        Select Case nSensor
            Case 30, 31, 32, 33, 34, 35
                OCK.UDS.Point = DataRD(i, 74)
                DP_Point(i) = DataRD(i, 74)
            Case 1, 7, 11, 12, 16, 22, 26, 27
                OCK.UDS.Point = 1
                DP_Point(i) = 1
            Case Else '小数点なし0
                OCK.UDS.Point = 0
                DP_Point(i) = 0
        End Select
        OCK.UDS.RatedLow = InpSens(nSensor * 4) / 10 ^ OCK.UDS.Point
        OCK.UDS.RatedHeight = InpSens(nSensor * 4 + 1) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispLow = InpSens(nSensor * 4 + 2) / 10 ^ OCK.UDS.Point
        OCK.UDS.DispHeight = InpSens(nSensor * 4 + 3) / 10 ^ OCK.UDS.Point
        OCK.UDS.InputSpan = OCK.UDS.RatedHeight - OCK.UDS.RatedLow
    End Sub

    Public Sub DataShow(ByVal i As Short)
        Dim j As Integer
        ' Walks every address word from 0 to AdrNo-1 and fills BCSText(j) with its value and
        ' BCSLbl(j) with its unit; MakeText and Com_Tbt are indexed from one, hence j + 1.
        For j = 0 To AdrNo - 1

            ' An empty word is stored back as 0, so the tests and MakeText below see a number.
            If DataRD(i, j) = Nothing Then DataRD(i, j) = 0


            If ((j = 38) Or (j = 50)) Then

                ' A zero in word 38 or 50 is shown as the literal 0.5 rather than formatted.
                If (DataRD(i, j) = 0) Then
                    MainDisp.BCSText(j).Text = "0.5"
                Else
                    MainDisp.BCSText(j).Text = MakeText(j + 1, DataRD(i, j), False)
                End If

            ElseIf ((j = 6) Or (j = 9) Or (j = 12) Or (j = 15) Or (j = 18) Or (j = 21) Or (j = 24) Or (j = 27) Or (j = 30)) Then

                ' In words 6 through 30, every third one, -1 is shown as ---- instead of a number.
                If (DataRD(i, j) = -1) Then
                    MainDisp.BCSText(j).Text = "----"
                Else
                    MainDisp.BCSText(j).Text = MakeText(j + 1, DataRD(i, j), False)
                End If

            ElseIf j = 0 Then

                MainDisp.BCSText(j).Text = MakeText(1, DataRD(i, j), False)

            Else
                MainDisp.BCSText(j).Text = MakeText(j + 1, DataRD(i, j), False)
            End If


#Region "tani"

            ' The low three bits of the Com_Tbt entry pick the label kind: 1 means units that
            ' depend on the sensor, 3 means a fixed unit coded in the upper bits, and 0, 2 and the
            ' rest leave the label untouched.
            Select Case (Com_Tbt(j + 1) And &H7)
                Case 0 : Continue For
                Case 1
                    ' Words 91 and 92 are labelled percent whenever word 90 is 2, whatever the
                    ' sensor.
                    If (((j = 91) Or (j = 92)) AndAlso (DataRD(i, 90) = 2)) Then
                        MainDisp.BCSLbl(j).Text = "%"
                        Continue For
                    End If
                    Select Case (OCK.UDS.sensor)
                        Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14
                            ' Bit &H40 of the entry picks the alternate resource text for the same
                            ' sensor group.
                            MainDisp.BCSLbl(j).Text = IIf(Com_Tbt(j + 1) And &H40, My.Resources.Resources.msgtani006, My.Resources.Resources.msgtani001)
                        Case 15 To 29, 44 To 51
                            MainDisp.BCSLbl(j).Text = IIf(Com_Tbt(j + 1) And &H40, My.Resources.Resources.msgtani007, My.Resources.Resources.msgtani002)
                        Case 30, 31, 32, 33, 34, 35
                            ' For codes 30 to 35, bit &H8 forces percent; otherwise the label is
                            ' blank unless bit &H40 is set.
                            If (Com_Tbt(j + 1) And &H8) Then
                                MainDisp.BCSLbl(j).Text = "%"
                            Else
                                MainDisp.BCSLbl(j).Text = IIf(Com_Tbt(j + 1) And &H40, My.Resources.Resources.msgtani009, "")
                            End If
                        ' Codes 36 to 43 leave the label as it was, and so does the Continue For
                        ' after this Select.
                        Case 36 To 43

                        Case Else : Continue For

                    End Select
                    Continue For
                Case 2 : Continue For
                ' Kind 3 is the only kind that goes on to the fixed-unit Select below.
                Case 3

                Case Else : Continue For
            End Select

            ' Bits 3 and up of the entry, moved down by RollRight, give the fixed unit code; an
            ' entry of &H23, for example, is kind 3 and arrives here with upper bits &H20.
            Select Case (RollRight(Com_Tbt(j + 1) And &HF8, 3))
                Case 0 : Continue For
                Case 2 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani010
                Case 3 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani005
                Case 4 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani004
                Case 5 : MainDisp.BCSLbl(j).Text = "A"
                Case 6 : MainDisp.BCSLbl(j).Text = "%"
                Case 7 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani008
                Case 1, 8 : Continue For
                Case 10 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani014
                Case 12 : MainDisp.BCSLbl(j).Text = My.Resources.Resources.msgtani013
                Case Else : Continue For
            End Select
#End Region

        Next j

        ' The last address word is shown in BCSText(117) only when word 134 is 7 to 999, above
        ' 1003, or empty; values up to 6 and 1000 to 1003 leave that box unchanged.
        If (((6 < DataRD(i, 134)) AndAlso (DataRD(i, 134) < 1000)) _
                Or (1003 < DataRD(i, 134)) _
                Or (DataRD(i, 134) = "")) Then
            If DataRD(i, AdrNo_all - 1) = Nothing Then
                DataRD(i, AdrNo_all - 1) = 0

            End If
            MainDisp.BCSText(117).Text = MakeText(AdrNo_all, DataRD(i, AdrNo_all - 1), False)
        End If

        ' The PV and SV unit labels reuse the unit just set for word 0, so they depend on the loop
        ' above.
        MainDisp.pvtanilbl.Text = MainDisp.BCSLbl(0).Text
        MainDisp.svtanilbl.Text = MainDisp.BCSLbl(0).Text
        ' Word 93 chooses between the two time-unit texts: 0 gives msgtani011, and any other value
        ' gives msgtani012.
        If (DataRD(i, 93) = 0) Then
            MainDisp.timetanilbl.Text = My.Resources.Resources.msgtani011
        Else
            MainDisp.timetanilbl.Text = My.Resources.Resources.msgtani012
        End If
    End Sub
End Module
