' MakeText1 turns a raw Short value for command nCom into display text, steered by the flag word
' Com_Sbt(nCom). When the group taken from bits 8 to 12 is 0, Data is formatted as a number: as a
' time, with fixed decimals, or with decimals chosen by sensor code and decimal point. Any other
' group looks up a "Selmsg" resource string numbered from that group's BaseIndex base plus Data.
' The decimal point comes from the record DataRD(ReadNo1, …) when Copytflg or LoadflgCH is set for
' ReadNo1, and otherwise from OCK.UDS.Point. The catch-all numeric path writes DP_Point into
' OCK.UDS.Point, so later calls read what it stored.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Header

    Public Function MakeText1(ByVal nCom As Short, ByVal Data As Short, Optional ByVal GrpBit As Boolean = False) As String

        Dim strData As String
        Dim nLoop As Integer, nGrp, SelMsgBase As Short
        ' Maps each group 1 to 31 to the first message number of that group, and the message shown
        ' is base plus Data. Slot 0 is never read because group 0 returns before the lookup. Slots
        ' 5, 6, 9 and 10 hold 0, so those groups produce keys counting up from "Selmsg000".
        Dim BaseIndex(31) As Short
        Dim fn_Ten As String
        'DecorderTable
        BaseIndex(0) = 0 '1,0
        BaseIndex(1) = 179 '1,1
        BaseIndex(2) = 185 '1,2
        BaseIndex(3) = 9 '1,3(H)
        BaseIndex(4) = 45 '1,31(H)
        BaseIndex(5) = 0
        BaseIndex(6) = 0
        BaseIndex(7) = 64 '2,3
        BaseIndex(8) = 93 '2,31(H)
        BaseIndex(9) = 0
        BaseIndex(10) = 0
        BaseIndex(11) = 80
        BaseIndex(12) = 197 '3,3
        BaseIndex(13) = 97 '4,3(H)
        BaseIndex(14) = 167 '5,3
        BaseIndex(15) = 195 '5,30
        BaseIndex(16) = 173
        BaseIndex(17) = 175
        BaseIndex(18) = 177
        BaseIndex(19) = 116
        BaseIndex(20) = 118
        BaseIndex(21) = 122
        BaseIndex(22) = 125
        BaseIndex(23) = 90
        BaseIndex(24) = 95
        BaseIndex(25) = 100
        BaseIndex(26) = 128
        BaseIndex(27) = 130
        BaseIndex(28) = 135
        BaseIndex(29) = 147
        BaseIndex(30) = 102
        BaseIndex(31) = 169

        ' The mask keeps five bits (8 to 12), which gives one group per BaseIndex slot, 0 to 31.
        nGrp = RollRight(Com_Sbt(nCom) And &H1F00, 8)
        strData = vbNullString

        ' Only group 0 produces numeric text, and it returns at the end of this case. Everything
        ' below runs only for groups 1 to 31.
        Select Case nGrp
            Case 0
                ' The low three bits pick the numeric format. The values 5 to 7 match no case and
                ' return vbNullString.
                Select Case Com_Sbt(nCom) And &H7

                    Case 0
                        '2004.12.17
                        For nLoop = 0 To 14
                            ' For commands listed in time_type_com_no, Data counts minutes, so
                            ' Data 125 gives "02" and "05", which become "02:05".
                            If nCom = time_type_com_no(nLoop) Then
                                Dim hh, mm As String
                                hh = VB.Format(Data \ 60, "00")
                                mm = VB.Format(Data Mod 60, "00")
                                strData = hh & ":" & mm
                                Exit For
                            End If
                            ' Reaching index 13 without a match sets plain integer text. The loop
                            ' still checks index 14, and a match there replaces that text with
                            ' hh:mm.
                            If nLoop = 13 Then
                                strData = VB.Format$(Data, "")
                            End If

                        Next nLoop
                    Case 1
                        ' Fixed scaling by the low bits: Data 1234 gives "123.4" here, "12.34" for
                        ' 4 and "1.234" for 3.
                        strData = VB.Format$(Data / 10, "0.0")

                    Case 4
                        strData = VB.Format$(Data / 100, "0.00")

                    Case 3
                        strData = VB.Format$(Data / 1000, "0.000")

                    Case 2
                        ' Bits 3 to 7 of the same flag word choose a sub-kind from 0 to 31, and
                        ' that sub-kind decides how the decimal point is found.
                        Select Case RollRight(Com_Sbt(nCom) And &HF8, 3)
                            Case 10, 29
                                ' Sensor codes 1, 7, 11, 12, 16, 22, 26, 27 and 30 to 35 show one
                                ' decimal here, and every other code shows the raw integer.
                                Select Case OCK.UDS.sensor
                                    Case 1, 7, 11, 12, 16, 22, 26, 27, 30 To 35
                                        strData = VB.Format$(Data / 10, "0.0")
                                    Case Else
                                        strData = VB.Format$(Data, "")
                                End Select
                            Case 14, 15, 16
                                Dim iPoint As Short

                                ' A copied or loaded record supplies its own point: column 71
                                ' holds the sensor code and column 74 the stored point for codes
                                ' 30 to 35. Otherwise the live OCK.UDS.Point is used. The same
                                ' rule is repeated in the later sub-kinds, so a change here must
                                ' be matched there.
                                If (Copytflg(ReadNo1) = True) Or (LoadflgCH(ReadNo1)) = True Then
                                    Select Case DataRD(ReadNo1, 71)

                                        Case 30 To 35
                                            iPoint = DataRD(ReadNo1, 74)

                                        Case 1, 7, 11, 12, 16, 22, 26, 27
                                            'CMD007
                                            iPoint = 1

                                        Case Else
                                            iPoint = 0

                                    End Select

                                Else
                                    iPoint = OCK.UDS.Point

                                End If

                                ' iPoint indexes arrTen, so it must be a valid index into that
                                ' array. Here only sensors 30 to 35 use it, and all other sensors
                                ' get one decimal whatever iPoint is.
                                fn_Ten = arrTen(iPoint)
                                Select Case OCK.UDS.sensor
                                    Case 30 To 35
                                        ' Dividing by 10 ^ iPoint moves the decimal: Data 1234
                                        ' with iPoint 2 gives 12.34 before arrTen(2) formats it.
                                        strData = VB.Format$(Data / (10 ^ iPoint), fn_Ten) '17.10.12
                                        '2017.9.14
                                    Case Else
                                        strData = VB.Format$(Data / 10, "0.0")
                                End Select


                            ' Same point rule as sub-kinds 14 to 16, but sensors outside both
                            ' lists show the raw integer instead of one decimal.
                            Case 9, 17, 19
                                Dim iPoint As Short
                                If (Copytflg(ReadNo1) = True) Or (LoadflgCH(ReadNo1)) = True Then
                                    Select Case DataRD(ReadNo1, 71)

                                        Case 30 To 35
                                            iPoint = DataRD(ReadNo1, 74)

                                        Case 1, 7, 11, 12, 16, 22, 26, 27
                                            'CMD007
                                            iPoint = 1

                                        Case Else
                                            iPoint = 0

                                    End Select

                                Else
                                    iPoint = OCK.UDS.Point

                                End If

                                fn_Ten = arrTen(iPoint)
                                Select Case OCK.UDS.sensor
                                    Case 30 To 35
                                        strData = VB.Format$(Data / (10 ^ iPoint), fn_Ten) '17.10.12
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        strData = VB.Format$(Data / 10, "0.0")
                                    Case Else
                                        strData = VB.Format$(Data, "")
                                End Select
                            Case 20, 21
                                Dim iPoint As Short
                                ' When record column 90 equals 2, the value always shows one
                                ' decimal, and sensor and point are ignored.
                                If DataRD(ReadNo1, 90) = 2 Then '127‚Ì”»’è‚Ì‚Ý
                                    strData = VB.Format$(Data / 10, "0.0")
                                Else
                                    If (Copytflg(ReadNo1) = True) Or (LoadflgCH(ReadNo1)) = True Then
                                        Select Case DataRD(ReadNo1, 71)

                                            Case 30 To 35
                                                iPoint = DataRD(ReadNo1, 74)

                                            Case 1, 7, 11, 12, 16, 22, 26, 27
                                                'CMD007
                                                iPoint = 1

                                            Case Else
                                                iPoint = 0

                                        End Select

                                    Else
                                        iPoint = OCK.UDS.Point

                                    End If

                                    fn_Ten = arrTen(iPoint)
                                    ' Unlike the sub-kinds above, this scaling applies to every
                                    ' sensor type, not only codes 30 to 35.
                                    strData = VB.Format$(Data / (10 ^ iPoint), fn_Ten)
                                End If
                            ' iPoint is not consulted here: sensors 30 to 35 always get two
                            ' decimals, so Data 1234 gives "12.34".
                            Case 27
                                '2017.10.11
                                Select Case OCK.UDS.sensor
                                    Case 30 To 35
                                        strData = VB.Format$(Data / (10 ^ 2), "0.00")
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        strData = VB.Format$(Data / 10, "0.0")
                                    Case Else
                                        strData = VB.Format$(Data, "")
                                End Select
                            Case Else
                                Dim iPoint As Short
                                If (Copytflg(ReadNo1) = True) Or (LoadflgCH(ReadNo1)) = True Then
                                    ' For a downloaded record, the point comes from DP_Point of
                                    ' _nSourceEqNo instead of the record's columns.
                                    If (downloaded_flag(ReadNo1) = False) Then
                                        Select Case DataRD(ReadNo1, 71)

                                            Case 30 To 35
                                                iPoint = DataRD(ReadNo1, 74)

                                            Case 1, 7, 11, 12, 16, 22, 26, 27
                                                'CMD007
                                                iPoint = 1

                                            Case Else
                                                iPoint = 0

                                        End Select
                                    Else
                                        ' Writing OCK.UDS.Point is a side effect. Later calls in
                                        ' sub-kinds 14 to 16, 9, 17, 19, 20 and 21 fall back on
                                        ' OCK.UDS.Point when neither flag is set, so they see the
                                        ' value stored here.
                                        OCK.UDS.Point = DP_Point(_nSourceEqNo)
                                        iPoint = Header.DP_Point(_nSourceEqNo)
                                    End If

                                Else
                                    ' With no copy or load flag, this path also refreshes
                                    ' OCK.UDS.Point, here from DP_Point of ReadNo1.
                                    OCK.UDS.Point = Header.DP_Point(ReadNo1)
                                    iPoint = Header.DP_Point(ReadNo1)

                                End If

                                fn_Ten = arrTen(iPoint)
                                strData = VB.Format$(Data / (10 ^ iPoint), fn_Ten)
                        End Select

                    Case Else
                End Select

                Return strData
        End Select

        ' Group 1, for example, starts at message 179, so Data 2 would select message 181.
        SelMsgBase = BaseIndex(nGrp)
        Select Case nCom

            ' nCom 33 uses base &HB6 unless OCK.PID equals Ecst._PID.
            Case 33
                ' &HB6 is 182, and it replaces the table base for command 33 whenever the PIDs
                ' differ.
                If OCK.PID <> Ecst._PID Then
                    SelMsgBase = &HB6
                End If

            Case 107
                '2016.4.6
                If Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) <> 18 Then
                    SelMsgBase = 191
                ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    SelMsgBase = 191

                ElseIf (OPUSENew(ReadNo1) And &H2) <> 0 AndAlso Val(DataRD(ReadNo1, 83)) <> 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    SelMsgBase = 193

                Else
                    SelMsgBase = 169
                End If


        End Select
        ' For nCom 107, these branch conditions repeat the ones above that chose SelMsgBase, and
        ' the two must stay in step. In the first three branches Data is ignored: DataRD(ReadNo1,
        ' 106) alone picks message SelMsgBase or SelMsgBase + 1. The third branch tests for 0 or 1,
        ' the first two for 0 or 2.
        Select Case nCom
            Case 107
                '2016.4.6
                If Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) <> 18 Then
                    '2015.9.24
                    If (Val(DataRD(ReadNo1, 106)) = 0 Or Val(DataRD(ReadNo1, 106)) = 2) Then
                        ' The base is padded to three digits, so base 191 reads "Selmsg191". The
                        ' other branch reads the next message, "Selmsg192".
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000"))
                        Else
                            strData = ""
                        End If
                    Else
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000"))
                        Else
                            strData = ""
                        End If
                    End If

                    '2017.12.5
                ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    If (Val(DataRD(ReadNo1, 106)) = 0 Or Val(DataRD(ReadNo1, 106)) = 2) Then
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000"))
                        Else
                            strData = ""
                        End If
                    Else
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000"))
                        Else
                            strData = ""
                        End If
                    End If

                ElseIf (OPUSENew(ReadNo1) And &H2) <> 0 AndAlso Val(DataRD(ReadNo1, 83)) <> 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    If (Val(DataRD(ReadNo1, 106)) = 0 Or Val(DataRD(ReadNo1, 106)) = 1) Then
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase, "000"))
                        Else
                            strData = ""
                        End If
                    Else
                        If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000")) Is Nothing Then
                            strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + 1, "000"))
                        Else
                            strData = ""
                        End If
                    End If

                Else
                    ' This fallback uses Data like other commands do: base 169 with Data 2 reads
                    ' "Selmsg171".
                    If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + Data, "000")) Is Nothing Then
                        strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + Data, "000"))
                    Else
                        strData = ""
                    End If


                End If


            Case Else

                ' The number is padded to three digits, so BaseIndex(3) = 9 with Data 1 reads
                ' "Selmsg010". The lookup runs twice, once to test for Nothing and once to read,
                ' and a missing resource gives "".
                If Not My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + Data, "000")) Is Nothing Then
                    strData = My.Resources.ResourceManager.GetString("Selmsg" & VB.Format$(SelMsgBase + Data, "000"))
                Else
                    strData = ""
                End If


        End Select


        ' For groups 1 to 31, the result is the resource text or an empty string.
        Return strData
    End Function

End Module
