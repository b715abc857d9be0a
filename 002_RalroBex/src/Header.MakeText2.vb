' Builds the display string for one setting value, either as a formatted number or as a message
' text looked up from the project resources. Bits 8-12 of Com_Sbt(nCom) pick the path: zero means
' numeric formatting driven by the lower bits of the same word, and any other value selects a base
' in BaseIndex to which Data is added to form a "SelmsgNNN" resource key. The option code read
' from DataRD(iNo, 71) decides the decimal places. These are stored in DP_Point(iNo) and, on
' several numeric branches, copied to OCK.UDS.Point. Some branches read the record ReadNo2 rather
' than iNo.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Header


    ''' <summary>
    ''' Returns the text for Data under item nCom of record iNo, and GrpBit plays no part in the
    ''' result. An empty string comes back when a message key has no resource, and vbNullString
    ''' comes back when the numeric subtype has no case.
    ''' </summary>
    Function MakeText2(ByVal iNo As Short, ByVal nCom As Short, ByVal Data As Short, Optional ByVal GrpBit As Boolean = False) As String
        '機能: 表示するテキストの作成

        Dim Min, Sec As String
        Dim strSelmsg As String
        Dim SelMsgBase As Short

        ' Message base for each value of bits 8-12 of Com_Sbt(nCom). Slot 0 is never read because
        ' that value takes the numeric path, and the other slots set to 0 start their keys at
        ' Selmsg000.
        Dim BaseIndex(31) As Short
        ' Bits 3-7 of Com_Sbt(nCom), used only when the low bits give subtype 2.
        Dim TeiByteFlg As Short


        Dim SelMsgBase_Add As Short
        Dim nOption2 As Short

        Dim iVa, iPo As Short
        Dim sForm As String
        Dim i As Integer


        '=========2000/12/22 ELCBの対応===============
        BaseIndex(0) = 0
        BaseIndex(1) = 179
        BaseIndex(2) = 185
        BaseIndex(3) = 9
        BaseIndex(4) = 45
        BaseIndex(5) = 0
        BaseIndex(6) = 0
        BaseIndex(7) = 64
        BaseIndex(8) = 93
        BaseIndex(9) = 0
        BaseIndex(10) = 0
        BaseIndex(11) = 80
        BaseIndex(12) = 197
        BaseIndex(13) = 97
        BaseIndex(14) = 167
        BaseIndex(15) = 195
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
        '===========================================================


        nOption2 = DataRD(iNo, 71)
        ' Decimal places for this record: option codes 30-35 take the count stored in DataRD(iNo,
        ' 74), the eight listed codes use one place, and all others use none. This runs before any
        ' branch, so DP_Point(iNo) is updated even on the message path.
        Select Case nOption2
            Case 30, 31, 32, 33, 34, 35
                DP_Point(iNo) = DataRD(iNo, 74)
            Case 1, 7, 11, 12, 16, 22, 26, 27
                DP_Point(iNo) = 1
            Case Else
                DP_Point(iNo) = 0
        End Select

        ' The &H1F00 mask keeps five bits, and RollRight by 8 brings them down to serve as an
        ' index into the 32-entry BaseIndex.
        SelMsgBase_Add = RollRight(Com_Sbt(nCom) And &H1F00, 8)
        strSelmsg = vbNullString

        ' Zero means the value is shown as a number, and any other value means Data selects a
        ' message text.
        Select Case SelMsgBase_Add
            Case 0
                '====================================================================================================================
                Select Case (Com_Sbt(nCom) And &H7)
                    ' Subtype 0: items listed in time_type_com_no are shown as minutes and
                    ' seconds, so Data 125 gives "02:05", while other items are shown as a plain
                    ' integer.
                    Case 0
                        For i = 0 To 14 Step 1
                            ' A match ends the loop at once. The plain-integer text is written
                            ' when index 13 is checked without a match, yet index 14 is still
                            ' tested and can replace it with the time form.
                            If (nCom = time_type_com_no(i)) Then
                                Min = Format((Data \ 60), "00")
                                Sec = Format((Data Mod 60), "00")
                                strSelmsg = Min & ":" & Sec

                                Exit For
                            ElseIf (i = 13) Then
                                strSelmsg = Format(Data, "")
                            End If
                        Next i

                    ' Worked example: Data 123 becomes "12.3". Subtypes 3 and 4 divide by 1000 and
                    ' 100 the same way, so 1234 gives "1.234" and "12.34".
                    Case 1
                        ''１ケタ表示
                        strSelmsg = Format((Data / 10), "0.0")

                    Case 3
                        ''小数点付き4ケタ
                        strSelmsg = Format((Data / 1000), "0.000")

                    Case 4
                        ''小数点付き3ケタ
                        strSelmsg = Format((Data / 100), "0.00")

                    Case 2                      '' ｽﾍﾟｼｬﾙﾀｲﾌﾟ処理
                        ' Special subtype: the five bits under &HF8, after RollRight by 3, choose
                        ' the rule below.
                        TeiByteFlg = RollRight(Com_Sbt(nCom) And &HF8, 3)
                        Select Case TeiByteFlg
                            Case 10, 29                 '' 溶解飽和度40%、52%／発熱飽和度／深夜有／04/09/22
                                ' Only the option code decides here: the fourteen listed codes get
                                ' one decimal place, everything else is shown as an integer, and
                                ' DP_Point is not used.
                                Select Case nOption2
                                    '''' ここは、データ前後でちがうぞぉ！！
                                    Case 1, 7, 11, 12, 16, 22, 26, 27, 32, 31, 30, 33, 34, 35
                                        strSelmsg = Format((Data / 10), "0.0")
                                    Case Else
                                        strSelmsg = Format(Data, "")

                                End Select


                            ' Option codes 30-35 scale by the stored place count, so Data 1234
                            ' with two places becomes 12.34 before arrTen(iVa) formats it. Every
                            ' other code falls back to one decimal place, even when its DP_Point
                            ' is 0.
                            Case 14, 15, 16
                                OCK.UDS.Point = DP_Point(iNo)
                                iVa = DP_Point(iNo)
                                sForm = arrTen(iVa)
                                Select Case nOption2
                                    Case 30, 31, 32, 33, 34, 35
                                        strSelmsg = Format(Data / (10 ^ iVa), sForm)
                                    Case Else
                                        strSelmsg = Format((Data / 10), "0.0")
                                End Select

                            ' Same scaling as flags 14-16 for codes 30-35, but here only the eight
                            ' one-place codes get a decimal and the rest show an integer.
                            Case 9, 17, 19                                                              '00/06/29 蓄熱残湯量8、16ｱﾝﾀｲヒータ制御範囲21 タグ№651 統合
                                OCK.UDS.Point = DP_Point(iNo)
                                iVa = DP_Point(iNo)
                                sForm = arrTen(iVa)
                                Select Case nOption2
                                    Case 30, 31, 32, 33, 34, 35
                                        strSelmsg = Format(Data / (10 ^ iVa), sForm)
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        strSelmsg = Format((Data / 10), "0.0")
                                    Case Else
                                        strSelmsg = Format(Data, "")
                                End Select

                            ' Field 90 of record ReadNo2 equal to 2 forces one decimal place
                            ' whatever the option code; otherwise the DP_Point(iNo) scaling
                            ' applies.
                            Case 20, 21
                                If DataRD(ReadNo2, 90) = 2 Then
                                    strSelmsg = Format(Data / 10, "0.0")
                                Else
                                    OCK.UDS.Point = DP_Point(iNo)
                                    iVa = DP_Point(iNo)
                                    sForm = arrTen(DP_Point(iNo))
                                    strSelmsg = Format(Data / (10 ^ iVa), sForm)
                                End If
                            ' Codes 30-35 use a fixed two places here instead of the stored count,
                            ' so 1234 gives "12.34". OCK.UDS.Point is updated only for the
                            ' one-place codes.
                            Case 27
                                Select Case nOption2
                                    Case 30, 31, 32, 33, 34, 35
                                        iPo = 2
                                        strSelmsg = Format(Data / (10 ^ 2), "0.00")
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        OCK.UDS.Point = DP_Point(iNo)
                                        iPo = DP_Point(iNo)
                                        strSelmsg = Format(Data / 10, "0.0")
                                    Case Else
                                        iPo = 0
                                        strSelmsg = Format(Data, "")
                                End Select
                            ' Any other special flag scales by DP_Point(iNo), so with zero places
                            ' Data is divided by 1 and shown in the arrTen(0) format.
                            Case Else
                                OCK.UDS.Point = DP_Point(iNo)
                                iPo = DP_Point(iNo)
                                sForm = arrTen(iPo)
                                strSelmsg = Format(Data / (10 ^ iPo), sForm)
                        End Select
                    ' Subtypes 5-7 have no rule and leave the result as vbNullString.
                    Case Else
                End Select

            Case Else
                ' Message path: start from the table base for this field, then override it for the
                ' two items whose text depends on other state.
                SelMsgBase = BaseIndex(SelMsgBase_Add)

                Select Case nCom
                    Case 33
                        ' For nCom 33, when OCK.PID differs from Ecst._PID, the messages come
                        ' from base 182 instead.
                        If (OCK.PID <> Ecst._PID) Then
                            SelMsgBase = 182


                        End If
                    ' Item 107 takes its base from whether fields 83 and 84 of ReadNo2 equal 18
                    ' and from bit 1 of OPUSENew(ReadNo2). The three recognised combinations give
                    ' 191 or 193, and anything else gives 169.
                    Case 107

                        If Val(DataRD(ReadNo2, 83)) = 18 AndAlso Val(DataRD(ReadNo2, 84)) <> 18 Then
                            SelMsgBase = 191
                        ElseIf (OPUSENew(ReadNo2) And &H2) = 0 AndAlso Val(DataRD(ReadNo2, 83)) = 18 AndAlso Val(DataRD(ReadNo2, 84)) = 18 Then
                            SelMsgBase = 191
                        ElseIf (OPUSENew(ReadNo2) And &H2) <> 0 AndAlso Val(DataRD(ReadNo2, 83)) <> 18 AndAlso Val(DataRD(ReadNo2, 84)) = 18 Then
                            SelMsgBase = 193
                        Else
                            SelMsgBase = 169
                        End If
                End Select

                ' Builds the resource key. For item 107 the three conditions must match those
                ' above, because in those cases Data is ignored and field 106 of ReadNo2 picks
                ' either the base text or the one after it.
                Select Case nCom
                    Case 107
                        If Val(DataRD(ReadNo2, 83)) = 18 AndAlso Val(DataRD(ReadNo2, 84)) <> 18 Then
                            ' Field 106 equal to 0 or 2 gives the base text, and any other value
                            ' gives the next one. For example, base 191 with field 106 equal to 1
                            ' gives key "Selmsg192".
                            If (Val(DataRD(ReadNo2, 106)) = 0) Or (Val(DataRD(ReadNo2, 106)) = 2) Then
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000")))
                                End If

                            Else
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000")))
                                End If

                            End If
                        ElseIf (OPUSENew(ReadNo2) And &H2) = 0 AndAlso Val(DataRD(ReadNo2, 83)) = 18 AndAlso Val(DataRD(ReadNo2, 84)) = 18 Then
                            If (Val(DataRD(ReadNo2, 106)) = 0) Or (Val(DataRD(ReadNo2, 106)) = 2) Then
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000")))
                                End If

                            Else
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000")))
                                End If

                            End If
                        ElseIf (OPUSENew(ReadNo2) And &H2) <> 0 AndAlso Val(DataRD(ReadNo2, 83)) <> 18 AndAlso Val(DataRD(ReadNo2, 84)) = 18 Then
                            ' In this combination the base text is used when field 106 equals 0 or
                            ' 1, instead of 0 or 2.
                            If (Val(DataRD(ReadNo2, 106)) = 0) Or (Val(DataRD(ReadNo2, 106)) = 1) Then
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase), "000")))
                                End If

                            Else
                                If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000"))) Is Nothing Then
                                    strSelmsg = ""
                                Else
                                    strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase) + 1, "000")))
                                End If

                            End If
                        Else
                            ' Item 107 outside the three combinations uses base 169 plus Data,
                            ' like every other item.
                            If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase + Data), "000"))) Is Nothing Then
                                strSelmsg = ""
                            Else
                                strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase + Data), "000")))
                            End If

                        End If
                    Case Else
                        ' Key is the base plus Data, zero-padded to three digits, so base 9 and
                        ' Data 2 give "Selmsg011". A key with no resource yields an empty string
                        ' rather than Nothing.
                        If (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase + Data), "000"))) Is Nothing Then
                            strSelmsg = ""
                        Else
                            strSelmsg = (My.Resources.ResourceManager.GetString("Selmsg" & Format(CInt(SelMsgBase + Data), "000")))
                        End If

                End Select

        End Select

        MakeText2 = strSelmsg

    End Function


End Module
