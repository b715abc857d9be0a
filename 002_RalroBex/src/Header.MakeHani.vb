' Builds the text that shows the allowed range of one setting, chosen by command number nCom, and
' leaves the numeric limits and decimal count in OCK.SHI as a side effect for other code to read.
' The bit fields of Com_Sbt(nCom) drive the work: bit &H2000 picks a minutes:seconds range built
' from Com_Max, the low three bits pick a decimal format, bits 3–7 pick one of the range kinds in
' the large Select Case, and for kind 0 bits 8–12 pick a resource text group. Most kinds read
' stored values for the current SetNo through DataRD, scale them with MakeText, and consult
' OCK.UDS sensor data, OCK.PID and the SETTYPE, SETTYPENew and OPUSE flag tables. ParaChk(SetNo)
' runs before any of that is read, and nearly every branch joins its parts with the msg038 or
' msg062 resources. Option Strict Off permits the implicit string and number conversions many
' branches use, such as assigning "100.0" or a MakeText result to an OCK.SHI field.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Partial Module Header

    ' 範囲設定関数
    Public Function MakeHani(ByVal nCom As UShort) As String
        ' 設定したコマンドの区分により範囲内容を戻す
        Dim th As String ' 表示文字列
        ' kihanisenn holds the range kind taken from bits 3–7 of Com_Sbt(nCom), and it is the
        ' selector of the main Select Case below.
        Dim kihanisenn As Short ' ±選択
        ' low_disp and top_disp are used only by range kind 2, which reads two scaled stored
        ' values and then orders them so that the smaller one becomes LowSet.
        Dim low_disp As Single ' 下位数値
        Dim top_disp As Single ' 上位数値
        ' cntData is first the text group id from bits 8–12 of Com_Sbt. Range kind 2 reuses it as
        ' the loop counter for the six axis labels.
        Dim cntData As Short
        ' Degset is the decimal count picked from the low three bits of Com_Sbt. It indexes DisFmt
        ' and scales several fixed limits by powers of ten. It starts at 0, so a selector of 5 to
        ' 7, which matches no Case, gives whole-number formatting.
        Dim Degset As Short
        ' Max90_1 and Max90Set hold intermediate values: the 20 percent span in kinds 13 and 30,
        ' and the two scaled &H48 and &H49 values in kinds 20 and 21.
        Dim Max90_1 As Single
        Dim Max90Set As Single
        ' SpanHigh and SpanLow take the raw stored &H48 and &H49 values as Short, without MakeText
        ' scaling.
        Dim SpanHigh As Short
        Dim SpanLow As Short
        Dim Degdgt As String
        ' zikanminhm and zikansechm hold the two-digit minutes and seconds of Com_Max for the time
        ' ranges.
        Dim zikanminhm As String
        Dim zikansechm As String
        ' msgstr is resized in each branch and joined with String.Concat into th, so its size must
        ' match the number of parts that branch fills.
        Dim msgstr() As String
        Dim mscnt As Short
        ' DisFmt maps a decimal count to a Format pattern, where index n gives n digits after the
        ' point. Any count used to index it must therefore stay within 0 to 3.
        Dim DisFmt() As String

        ReDim DisFmt(3)
        DisFmt(0) = "0"
        DisFmt(1) = "0.0"
        DisFmt(2) = "0.00"
        DisFmt(3) = "0.000"

        ' KeihouHani1 is indexed by the 5-bit text group id, so its 32 entries cover ids 0 to 31.
        ' The entry becomes the three-digit number in a btn resource name; for example, id 3 gives
        ' 72 and the resource btn072.
        Dim KeihouHani1() As Short = New Short() {0, 
                                                    33, 
                                                    81, 
                                                    72,
                                                    75, 
                                                    0, 
                                                    0,
                                                    61, 
                                                    45, 
                                                   0, 
                                                   0, 
                                                   99, 
                                                   127, 
                                                   102,
                                                   0, 
                                                   0, 
                                                   58,
                                                   90, 
                                                   101, 
                                                   88, 
                                                   91,
                                                   95,
                                                   97,
                                                   49, 
                                                   100, 
                                                   108,
                                                   94, 
                                                   0, 
                                                   82, 
                                                   84,
                                                   118,
                                                   107}
        ' th starts as Nothing and only branches that assign it change that. A range kind or
        ' nested selector matched by no Case therefore returns Nothing.
        th = Nothing
        ' ParaChk runs with SetNo before any stored value, sensor field or flag table is read
        ' below.
        Call ParaChk(SetNo)
        ' Bit &H2000 of the command type chooses a time range shown as minutes and seconds instead
        ' of one of the numeric range kinds.
        If (Com_Sbt(nCom) And &H2000S) <> 0 Then '運転時間対応
            ' Commands &H7 through &H1F in steps of three get a leading "----" and msg062 before
            ' the time range. Every other time command gets just the range.
            If nCom = &H7S Or _
                nCom = &HAS Or nCom = &HDS Or _
               nCom = &H10S Or nCom = &H13S Or _
               nCom = &H16S Or nCom = &H19S Or _
               nCom = &H1CS Or nCom = &H1FS Then

                ' Com_Max is split into minutes by integer division and seconds by Mod, each
                ' padded to two digits. For example, 125 gives "02" and "05", so the text ends in
                ' "02:05".
                zikanminhm = Format(Com_Max(nCom) \ 60S, "00")
                zikansechm = Format(Com_Max(nCom) Mod 60S, "00")
                ' The parts are "----", msg062, "00:00 ", msg038, a space and mm:ss, so the lower
                ' end is always shown as 00:00.
                ReDim msgstr(7)
                msgstr(0) = "----"
                msgstr(1) = My.Resources.msg062
                msgstr(2) = "00:00 "
                msgstr(3) = My.Resources.msg038
                msgstr(4) = " "
                msgstr(5) = zikanminhm
                msgstr(6) = ":"
                msgstr(7) = zikansechm
                th = String.Concat(msgstr)

            Else
                ' This is the same split without the "----" prefix. A maximum of 90 gives "00:00 "
                ' followed by msg038 and " 01:30".
                zikanminhm = Format(Com_Max(nCom) \ 60S, "00")
                zikansechm = Format(Com_Max(nCom) Mod 60S, "00")
                ReDim msgstr(5)
                msgstr(0) = "00:00 "
                msgstr(1) = My.Resources.msg038
                msgstr(2) = " "
                msgstr(3) = zikanminhm
                msgstr(4) = ":"
                msgstr(5) = zikansechm
                th = String.Concat(msgstr)
            End If
        Else
            ' The low three bits of Com_Sbt select the decimal count. Selector 2 takes the count
            ' from OCK.UDS.Point, which must be 0 to 3 for the DisFmt lookup, and selector 4 maps
            ' to two places.
            Select Case (Com_Sbt(nCom) And &H7S)
                Case 0S '小数点なし
                    Degset = 0S
                Case 1S '小数点一位
                    Degset = 1S
                Case 2S '小数点二位
                    Degset = OCK.UDS.Point
                Case 3S '小数点三位
                    Degset = 3S
                Case 4S '小数点右シフト１
                    Degset = 2S
            End Select

            ' DigitSet gets this decimal count first. Several range kinds below overwrite it with
            ' a count fixed by their sensor or control type.
            OCK.SHI.DigitSet = Degset
            ' Degdgt is the default pattern for the limits. Branches that force one decimal either
            ' reset Degdgt or pass "0.0" directly to Format.
            Degdgt = DisFmt(Degset)

            ' Bits 3–7 are masked and handed to RollRight with a count of 3. The Case values
            ' below, 0 to 30, are compared with the result.
            kihanisenn = RollRight((Com_Sbt(nCom) And &HF8S), 3S)
            Select Case kihanisenn
                '% PER
                Case 0S
                    ' Kind 0 takes its limits from the Com_Min and Com_Max tables for this
                    ' command. The text-lookup branch keeps these raw values, while the numeric
                    ' branch replaces them with MakeText results.
                    OCK.SHI.LowSet = Com_Min(nCom)
                    OCK.SHI.HightSet = Com_Max(nCom)
                    ' Bits 8–12 give the text group id. A value of 0 means the range is shown as
                    ' numbers; any other id means it is shown as a resource text.
                    cntData = RollRight((Com_Sbt(nCom) And &H1F00S), 8S) '表示文字群IDを取得
                Select Case cntData
                    Case 0S '表示文字群がないので、数値を表示する
                        ' Commands &H27 and &H33 show a fixed lower end of "0.5" followed by
                        ' msg062 and "1 ". Only the upper limit comes from the computed value,
                        ' although LowSet is still stored from Com_Min.
                        If nCom = &H27S Or nCom = &H33S Then
                            OCK.SHI.LowSet = MakeText(nCom, Com_Min(nCom), False)
                            OCK.SHI.HightSet = MakeText(nCom, Com_Max(nCom), False)
                            ReDim msgstr(5)
                            msgstr(0) = "0.5"
                            msgstr(1) = My.Resources.msg062 '" を(to) "
                            msgstr(2) = "1 "
                            msgstr(3) = My.Resources.msg038 '" 範囲 "
                            msgstr(4) = " "
                            msgstr(5) = Format(OCK.SHI.HightSet, Degdgt)
                            th = String.Concat(msgstr)
                        Else
                            ' Other commands with no text group show LowSet, msg038 and HightSet,
                            ' each scaled by MakeText and formatted with Degdgt.
                            OCK.SHI.LowSet = MakeText(nCom, Com_Min(nCom), False)
                            OCK.SHI.HightSet = MakeText(nCom, Com_Max(nCom), False)
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                            th = String.Concat(msgstr)
                        End If
                    Case Else
                        ' The table entry is the default resource number. The Select below
                        ' overrides it for particular commands, and commands not listed keep the
                        ' table value.
                        mscnt = KeihouHani1(cntData)
                        Select Case nCom
                            Case &H21S '運転モード
                                ' Command &H21 keeps the table text only while OCK.PID is _PID;
                                ' for any other control type it uses &H73.
                                If OCK.PID <> Var_declare.Ecst._PID Then
                                    mscnt = &H73S
                                End If
                            ' Commands &H43, &H45, &H53, &H55 and &H40 use their own command
                            ' number as the resource number, so &H43 reads resource btn067.
                            Case &H43S 'VSPなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H43S
                            Case &H45S 'AITなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H45S
                            Case &H53S 'VdCなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H53S
                            Case &H55S 'ADLなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H55S
                            Case &H40S 'AOLなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H40S
                            ' Command &H73 reads btn128, because &H80 is 128 and Format pads it to
                            ' three digits.
                            Case &H73S '運転モードなら、ｺｰﾄﾞ番号に対する文字を設定
                                mscnt = &H80S
                        End Select
                        ' The resource name is "btn" plus the number padded to three digits, so
                        ' 115 gives btn115. ResourceManager.GetString returns Nothing when no
                        ' resource has that name, and th is then Nothing.
                        th = My.Resources.ResourceManager.GetString("btn" & Format(mscnt, "000"))

                End Select
                ' Kind 1 hands the range text to KeihouHaniChk with &H54 and the current decimal
                ' count and pattern, and returns whatever that gives.
                Case 1S
                    '補正
                    th = KeihouHaniChk(&H54S, Degset, Degdgt)
                ' Kind 2 reads the stored &H48 and &H49 values through MakeText and orders them,
                ' so the text reads from smaller to larger whichever way they are stored. Values
                ' of 80 and 20 give 20, msg038, 80.
                Case 2S '整数１乗
                    low_disp = MakeText(nCom, DataRD(SetNo, &H48S), False)
                    top_disp = MakeText(nCom, DataRD(SetNo, &H49S), False)
                    If top_disp < low_disp Then
                        OCK.SHI.HightSet = low_disp
                        OCK.SHI.LowSet = top_disp
                    Else
                        OCK.SHI.HightSet = top_disp
                        OCK.SHI.LowSet = low_disp
                    End If
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                    ' Command &H7B also relabels six axis labels on MainDisp from HightSet down to
                    ' LowSet in five equal steps. With 100 and 0 they read 100, 80, 60, 40, 20 and
                    ' 0.
                    If nCom = &H7BS Then
                        For cntData = 0S To 5S
                            MainDisp.ziku_lbl(cntData).Text = Format(OCK.SHI.HightSet - ((OCK.SHI.HightSet - OCK.SHI.LowSet) / 5 * cntData), Degdgt)
                        Next cntData
                    End If
                ' Kinds 3 and 4 use the stored &H27 and &H28 values. The fixed end is -5 or 105
                ' when bits &H18 of SETTYPE equal &H10, and 0 or 100 otherwise.
                Case 3S 'Ｅ２ ＣＱ
                    OCK.SHI.LowSet = IIf((SETTYPE(SetNo) And &H18) = &H10, -5.0F, 0.0F)
                    OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H27S), False)
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 4 mirrors kind 3: LowSet is the scaled &H28 value and HightSet is 105 or
                ' 100 by the same SETTYPE test.
                Case 4S 'Ｅ２ ＣＱ
                    OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H28S), False)
                    OCK.SHI.HightSet = IIf((SETTYPE(SetNo) And &H18) = &H10, 105.0F, 100.0F)
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kinds 5 and 6 follow kinds 3 and 4 but read &H33 and &H34, and they test bits
                ' &H60 of SETTYPE against &H40.
                Case 5S 'EC3,4
                    OCK.SHI.LowSet = IIf((SETTYPE(SetNo) And &H60) = &H40, -5.0F, 0.0F)
                    OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H33S), False)
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                Case 6S 'EC3,4
                    OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H34S), False)
                    OCK.SHI.HightSet = IIf((SETTYPE(SetNo) And &H60) = &H40, 105.0F, 100.0F)
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' When bit &H100 of OPUSE is set, kind 7 shows a positive pair, HightSet and
                ' LowSet, together with a negative pair, HightSet_mul and LowSet_mul. When the bit
                ' is clear, only one pair is shown.
                Case 7S '制御ＯＮ／ＯＦＦ時　ＥＶ開度
                    If (OPUSE(SetNo) And &H100) <> 0 Then
                        Select Case OCK.PID
                            Case Var_declare.Ecst._OnOff
                                ' Under on/off control the positive pair comes from &H27 and &H28
                                ' only when SETTYPE bits &H18 equal &H10. Otherwise it is fixed at
                                ' 0.0 to 100.0.
                                If (SETTYPE(SetNo) And &H18) = &H10 Then
                                    ' MakeText is called here with the command numbers &H28, &H29,
                                    ' &H34 and &H35 rather than nCom, so the scaling follows those
                                    ' commands whichever command asked for the range.
                                    OCK.SHI.HightSet = MakeText(&H28S, DataRD(SetNo, &H27S), False)
                                    OCK.SHI.LowSet = MakeText(&H29S, DataRD(SetNo, &H28S), False)
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                End If
                                ' When SETTYPE bits &H60 equal &H40, the negative pair uses the
                                ' stored &H33 and &H34 values with their sign flipped before
                                ' MakeText. Otherwise it is fixed at -100.0 to 0.0.
                                If (SETTYPE(SetNo) And &H60) = &H40 Then
                                    OCK.SHI.HightSet_mul = MakeText(&H34S, -DataRD(SetNo, &H33S), False)
                                    OCK.SHI.LowSet_mul = MakeText(&H35S, -DataRD(SetNo, &H34S), False)
                                Else
                                    OCK.SHI.HightSet_mul = "-100.0"
                                    OCK.SHI.LowSet_mul = "0.0"
                                End If

                                ' The four branches list the limits in increasing order by placing
                                ' LowSet among the negative pair. If LowSet equals LowSet_mul it
                                ' is shown once. With the fixed defaults, the text is -100.0, 0.0
                                ' and 100.0 joined by msg062.
                                If OCK.SHI.LowSet = OCK.SHI.LowSet_mul Then
                                    ReDim msgstr(8)
                                    ' Throughout kind 7 the pattern "0.0" is passed directly, so
                                    ' the decimal count chosen from Com_Sbt does not affect this
                                    ' text.
                                    msgstr(0) = Format(OCK.SHI.HightSet_mul, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(5) = " "
                                    msgstr(6) = My.Resources.msg062 ' " を(at) "
                                    msgstr(7) = " "
                                    msgstr(8) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                ElseIf OCK.SHI.LowSet >= OCK.SHI.LowSet_mul Then
                                    ReDim msgstr(12)
                                    msgstr(0) = Format(OCK.SHI.HightSet_mul, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.LowSet_mul, "0.0")
                                    msgstr(5) = " "
                                    msgstr(6) = My.Resources.msg062 ' " を(at) "
                                    msgstr(7) = " "
                                    msgstr(8) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(9) = " "
                                    msgstr(10) = My.Resources.msg062 ' " を(at) "
                                    msgstr(11) = " "
                                    msgstr(12) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                ElseIf OCK.SHI.LowSet < OCK.SHI.LowSet_mul AndAlso OCK.SHI.LowSet >= OCK.SHI.HightSet_mul Then
                                    ReDim msgstr(12)
                                    msgstr(0) = Format(OCK.SHI.HightSet_mul, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(5) = " "
                                    msgstr(6) = My.Resources.msg062 ' " を(at) "
                                    msgstr(7) = " "
                                    msgstr(8) = Format(OCK.SHI.LowSet_mul, "0.0")
                                    msgstr(9) = " "
                                    msgstr(10) = My.Resources.msg062 ' " を(at) "
                                    msgstr(11) = " "
                                    msgstr(12) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                Else
                                    ReDim msgstr(12)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet_mul, "0.0")
                                    msgstr(5) = " "
                                    msgstr(6) = My.Resources.msg062 ' " を(at) "
                                    msgstr(7) = " "
                                    msgstr(8) = Format(OCK.SHI.LowSet_mul, "0.0")
                                    msgstr(9) = " "
                                    msgstr(10) = My.Resources.msg062 ' " を(at) "
                                    msgstr(11) = " "
                                    msgstr(12) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                End If
                            ' For other control types with a stored &H31 of 0, the positive pair
                            ' always comes from &H27 and &H28, and the last two limits are joined
                            ' by msg038 instead of msg062.
                            Case Else
                                If DataRD(SetNo, &H31S) = 0S Then
                                    OCK.SHI.HightSet = MakeText(&H28S, DataRD(SetNo, &H27S), False)
                                    OCK.SHI.LowSet = MakeText(&H29S, DataRD(SetNo, &H28S), False)
                                    If (SETTYPE(SetNo) And &H60) = &H40 Then
                                        OCK.SHI.HightSet_mul = MakeText(&H34S, -DataRD(SetNo, &H33S), False)
                                        OCK.SHI.LowSet_mul = MakeText(&H35S, -DataRD(SetNo, &H34S), False)
                                    Else
                                        OCK.SHI.HightSet_mul = "-100.0"
                                        OCK.SHI.LowSet_mul = "0.0"
                                    End If

                                    ' Equality with LowSet_mul falls into this first branch. When
                                    ' LowSet lies inside the negative pair, LowSet_mul is left out
                                    ' of the text, and below the pair only LowSet, msg038 and
                                    ' HightSet are shown.
                                    If OCK.SHI.LowSet >= OCK.SHI.LowSet_mul Then
                                        ReDim msgstr(12)
                                        msgstr(0) = Format(OCK.SHI.HightSet_mul, "0.0")
                                        msgstr(1) = " "
                                        msgstr(2) = My.Resources.msg062 ' " を(at) "
                                        msgstr(3) = " "
                                        msgstr(4) = Format(OCK.SHI.LowSet_mul, "0.0")
                                        msgstr(5) = " "
                                        msgstr(6) = My.Resources.msg062 ' " を(at) "
                                        msgstr(7) = " "
                                        msgstr(8) = Format(OCK.SHI.LowSet, "0.0")
                                        msgstr(9) = " "
                                        msgstr(10) = My.Resources.msg038 '" 範囲 "
                                        msgstr(11) = " "
                                        msgstr(12) = Format(OCK.SHI.HightSet, "0.0")
                                        th = String.Concat(msgstr)
                                    ElseIf OCK.SHI.LowSet < OCK.SHI.LowSet_mul AndAlso OCK.SHI.LowSet >= OCK.SHI.HightSet_mul Then
                                        ReDim msgstr(8)
                                        msgstr(0) = Format(OCK.SHI.HightSet_mul, "0.0")
                                        msgstr(1) = " "
                                        msgstr(2) = My.Resources.msg062 ' " を(at) "
                                        msgstr(3) = " "
                                        msgstr(4) = Format(OCK.SHI.LowSet, "0.0")
                                        msgstr(5) = " "
                                        msgstr(6) = My.Resources.msg038 '" 範囲 "
                                        msgstr(7) = " "
                                        msgstr(8) = Format(OCK.SHI.HightSet, "0.0")
                                        th = String.Concat(msgstr)
                                    Else
                                        ReDim msgstr(4)
                                        msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                        msgstr(1) = " "
                                        msgstr(2) = My.Resources.msg038 '" 範囲 "
                                        msgstr(3) = " "
                                        msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                        th = String.Concat(msgstr)
                                    End If
                                Else
                                    ' Compares the raw stored values before MakeText scaling, so
                                    ' both sides must be on the same raw scale. The upper limit is
                                    ' stored &H27 or negated &H34, depending on which is larger
                                    ' raw. The lower limit is negated &H33 when stored &H28
                                    ' exceeds it, otherwise stored &H28.
                                    If Val(DataRD(SetNo, &H27S)) > -Val(DataRD(SetNo, &H34S)) Then
                                        OCK.SHI.HightSet = MakeText(&H28S, DataRD(SetNo, &H27S), False)
                                    Else
                                        OCK.SHI.HightSet = -CSng(MakeText(&H35S, DataRD(SetNo, &H34S), False))
                                    End If
                                    If Val(DataRD(SetNo, &H28S)) > -Val(DataRD(SetNo, &H33S)) Then
                                        OCK.SHI.LowSet = -CSng(MakeText(&H34S, DataRD(SetNo, &H33S), False))
                                    Else
                                        OCK.SHI.LowSet = MakeText(&H29S, DataRD(SetNo, &H28S), False)
                                    End If
                                    ' This branch shows just the merged lower and upper limit
                                    ' joined by msg038, with one decimal.
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                End If
                        End Select
                    Else
                        ' Without the OPUSE &H100 bit only the positive pair is shown, always with
                        ' one decimal and DigitSet 1.
                        Select Case OCK.PID
                            Case Var_declare.Ecst._OnOff 'OK制御
                                ' Under on/off control the two limits are joined by msg062;
                                ' other control types join them by msg038.
                                If (SETTYPE(SetNo) And &H18) = &H10 Then
                                    OCK.SHI.HightSet = MakeText(&H28S, DataRD(SetNo, &H27S), False)
                                    OCK.SHI.LowSet = MakeText(&H29S, DataRD(SetNo, &H28S), False)
                                    OCK.SHI.DigitSet = 1S
                                    Degdgt = DisFmt(1S)
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                    OCK.SHI.DigitSet = 1S
                                    Degdgt = DisFmt(1S)
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                End If
                            Case Else
                                ' Other control types always read &H27 and &H28, scaled under
                                ' commands &H28 and &H29 rather than nCom.
                                OCK.SHI.HightSet = MakeText(&H28S, DataRD(SetNo, &H27S), False)
                                OCK.SHI.LowSet = MakeText(&H29S, DataRD(SetNo, &H28S), False)
                                OCK.SHI.DigitSet = 1S
                                Degdgt = DisFmt(1S)
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg038 '" 範囲 "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                th = String.Concat(msgstr)
                        End Select
                    End If
                    ' After every kind 7 branch, DigitSet is forced to 1 and Degdgt to "0.0",
                    ' overriding the decimal count chosen from Com_Sbt.
                    OCK.SHI.DigitSet = 1S
                    Degdgt = DisFmt(1S)
                ' Kind 8 uses an upper limit of 100.0 when bit &H40 of OPUSE is set and 20.0
                ' otherwise, with a lower limit of 0. The text is always formatted with one
                ' decimal.
                Case 8S 'CO2
                    If (OPUSE(SetNo) And &H40) <> 0 Then
                        OCK.SHI.HightSet = 100.0F
                        OCK.SHI.LowSet = 0S
                    Else
                        OCK.SHI.HightSet = 20.0F
                        OCK.SHI.LowSet = 0S
                    End If
                    OCK.SHI.DigitSet = 1S
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                    th = String.Concat(msgstr)
                ' Kind 9 takes a fixed upper limit of 50 or 100 and a decimal count from the
                ' sensor code. The text still uses Degdgt, so the count stored in DigitSet and the
                ' one shown can differ. A sensor code in none of the lists keeps HightSet and
                ' DigitSet from earlier.
                Case 9S '差圧
                    Select Case OCK.UDS.sensor
                        Case &H0S, &H2S, &H3S, &H4S, &H5S, &H6S, &H8S, &H9S, &HAS, &HDS, &HES
                            OCK.SHI.HightSet = 50S
                            OCK.SHI.DigitSet = 0S
                        Case &H1S, &H7S, &HBS, &HCS
                            OCK.SHI.HightSet = 50S
                            OCK.SHI.DigitSet = 1S
                        Case &HFS, &H11S, &H12S, &H13S, &H14S, &H15S, &H17S, &H18S, &H19S, &H1CS _
                                , &H1DS
                            OCK.SHI.HightSet = 100S
                            OCK.SHI.DigitSet = 0S
                        Case &H10S, &H16S, &H1AS, &H1BS
                            OCK.SHI.HightSet = 100S
                            OCK.SHI.DigitSet = 1S
                    End Select

                    OCK.SHI.LowSet = 0S
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' For sensor codes above &H1D, kind 10 uses 0 to 1000 with one decimal. Otherwise
                ' it uses 0 to OCK.UDS.InputSpan with the command's own decimal count.
                Case 10S '超音波センサっぽい
                    If OCK.UDS.sensor > &H1DS Then
                        OCK.SHI.HightSet = 1000S
                        OCK.SHI.DigitSet = 1S
                        Degdgt = DisFmt(1S)
                    Else
                        OCK.SHI.HightSet = OCK.UDS.InputSpan
                    End If

                    OCK.SHI.LowSet = 0S
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' For sensor codes &H1E to &H23, kind 11 shows the rated range from OCK.UDS. For
                ' other codes, the upper limit is the stored &H48 value scaled by MakeText under
                ' nCom.
                Case 11S 'IO認識点
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Case Else
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                            OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H48S), False)
                    End Select
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 12 mirrors kind 11: for other sensors the lower limit is the scaled stored
                ' &H49 value and the upper limit is the rated high.
                Case 12S 'IC認識点
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Case Else
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H49S), False)
                    End Select
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 13 allows 0 up to 20 percent of a span. For sensor codes above &H1D the
                ' span is the raw difference of &H48 and &H49, truncated and shifted by Degset, so
                ' 1000 and 0 with Degset 1 give 200 and then 20.0. Otherwise it is 20 percent of
                ' InputSpan, truncated, so 50 gives 10.
                Case 13S '不感帯
                    SpanHigh = DataRD(SetNo, &H48S)
                    SpanLow = DataRD(SetNo, &H49S)
                    If OCK.UDS.sensor > &H1DS Then
                        ' SpanHigh - SpanLow is Short arithmetic, so the difference of the two
                        ' stored values must fit in a Short.
                        Max90_1 = (Math.Abs(SpanHigh - SpanLow) * 20) / 100
                        ' Truncation happens before the division, so with Degset 2 a span of 6174
                        ' gives 1234.8, then 1234, then 12.34.
                        OCK.SHI.HightSet = Fix(Max90_1) / (10 ^ Degset)
                    Else
                        Max90_1 = (OCK.UDS.InputSpan * 20) / 100
                        OCK.SHI.HightSet = Fix(Max90_1)
                    End If
                    OCK.SHI.LowSet = 0S
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' For sensor codes &H1E to &H23, kinds 14 to 17 tie their limits to the decimal
                ' count so the range in raw counts stays the same. For kind 14 this is ±10000 at 0
                ' decimals, ±1000 at 1, ±100 at 2 and ±10 otherwise.
                Case 14S '積分時間
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            ' Case Else covers Degset 3 and any other count that reaches here, and
                            ' each branch sets DigitSet to match the limits it picks.
                            Select Case Degset
                                Case 0
                                    OCK.SHI.HightSet = 10000S
                                    OCK.SHI.LowSet = -10000S
                                    OCK.SHI.DigitSet = 0S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 1
                                    OCK.SHI.HightSet = 1000S
                                    OCK.SHI.LowSet = -1000S
                                    OCK.SHI.DigitSet = 1S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 2
                                    OCK.SHI.HightSet = 100S
                                    OCK.SHI.LowSet = -100S
                                    OCK.SHI.DigitSet = 2S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case Else
                                    OCK.SHI.HightSet = 10S
                                    OCK.SHI.LowSet = -10S
                                    OCK.SHI.DigitSet = 3S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                            End Select
                        ' Sensors outside &H1E to &H23 always get ±1000.0 with DigitSet 1 and the
                        ' "0.0" pattern, whatever Degdgt is.
                        Case Else
                            OCK.SHI.HightSet = 1000S
                            OCK.SHI.LowSet = -1000S
                            OCK.SHI.DigitSet = 1S
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                            th = String.Concat(msgstr)
                    End Select

                ' Kind 15 has the same upper limits as kind 14, but its lower limit is one step of
                ' the last shown digit: 1, 0.1, 0.01 or 0.001. Zero is therefore excluded.
                Case 15S '微分時間
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                       , &H20US, &H21US _
                       , &H22US, &H23US
                            Select Case Degset
                                Case 0
                                    OCK.SHI.HightSet = 10000S
                                    OCK.SHI.LowSet = 1S
                                    OCK.SHI.DigitSet = 0S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 1
                                    OCK.SHI.HightSet = 1000S
                                    OCK.SHI.LowSet = 1 / 10
                                    OCK.SHI.DigitSet = 1S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 2
                                    OCK.SHI.HightSet = 100S
                                    OCK.SHI.LowSet = 1 / 100
                                    OCK.SHI.DigitSet = 2S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case Else
                                    OCK.SHI.HightSet = 10S
                                    OCK.SHI.LowSet = 1 / 1000
                                    OCK.SHI.DigitSet = 3S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                            End Select
                        Case Else
                            OCK.SHI.HightSet = 1000S
                            ' Sensors outside &H1E to &H23 get 0.1 to 1000.0 with one decimal,
                            ' formatted with "0.0" whatever Degdgt is.
                            OCK.SHI.LowSet = 1 / 10
                            OCK.SHI.DigitSet = 1S
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                            th = String.Concat(msgstr)
                    End Select

                ' Kind 16 is symmetric: ±2000 divided by ten for each decimal place, giving ±2000,
                ' ±200, ±20 and ±2. Other sensors get ±200.0.
                Case 16S '比例帯
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            Select Case Degset
                                Case 0
                                    OCK.SHI.HightSet = 2000S
                                    OCK.SHI.LowSet = -2000S
                                    OCK.SHI.DigitSet = 0S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 1
                                    OCK.SHI.HightSet = 200S
                                    OCK.SHI.LowSet = -200S
                                    OCK.SHI.DigitSet = 1S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 2
                                    OCK.SHI.HightSet = 20S
                                    OCK.SHI.LowSet = -20S
                                    OCK.SHI.DigitSet = 2S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case Else
                                    OCK.SHI.HightSet = 2S
                                    OCK.SHI.LowSet = -2S
                                    OCK.SHI.DigitSet = 3S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                            End Select
                        Case Else
                            OCK.SHI.HightSet = 200S
                            OCK.SHI.LowSet = -200S
                            OCK.SHI.DigitSet = 1S
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                            th = String.Concat(msgstr)
                    End Select

                ' Kind 17 starts at 0, and for sensors &H1E to &H23 its upper limit is 10000
                ' scaled down by the decimal count. Sensors in the second list get 1000 with
                ' DigitSet 1 and the rest get 10000 with DigitSet 0, while the text keeps Degdgt.
                Case 17S '微分上限
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            OCK.SHI.LowSet = 0.0!
                            Select Case Degset
                                Case 0
                                    OCK.SHI.HightSet = 10000S
                                    OCK.SHI.DigitSet = 0S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 1
                                    OCK.SHI.HightSet = 1000S
                                    OCK.SHI.DigitSet = 1S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case 2
                                    OCK.SHI.HightSet = 100S
                                    OCK.SHI.DigitSet = 2S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                                Case Else
                                    OCK.SHI.HightSet = 10S
                                    OCK.SHI.DigitSet = 3S
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                    th = String.Concat(msgstr)
                            End Select
                        Case &H1US, &H7US, &HBUS, _
                             &HCUS, &H10US, &H16US, _
                            &H1AUS, &H1BUS
                            OCK.SHI.HightSet = 1000S
                            OCK.SHI.LowSet = 0.0!
                            OCK.SHI.DigitSet = 1S
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                            th = String.Concat(msgstr)
                        Case Else
                            OCK.SHI.HightSet = 10000S
                            OCK.SHI.LowSet = 0.0!
                            OCK.SHI.DigitSet = 0S
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                            th = String.Concat(msgstr)
                    End Select

                ' Kind 19 shows 0 to 1500 scaled down by the decimal count for sensors &H1E to
                ' &H23. Both other sensor groups get 0 to 150 and leave DigitSet at the count from
                ' Com_Sbt.
                Case 19S '最大出力
                    Select Case OCK.UDS.sensor
                        Case &H1EUS, &H1FUS _
                        , &H20US, &H21US _
                        , &H22US, &H23US
                            OCK.SHI.LowSet = 0
                            Select Case Degset
                                Case 0
                                    OCK.SHI.HightSet = 1500
                                    OCK.SHI.DigitSet = 0S
                                Case 1
                                    OCK.SHI.HightSet = 150
                                    OCK.SHI.DigitSet = 1S
                                Case 2
                                    OCK.SHI.HightSet = 15
                                    OCK.SHI.DigitSet = 2S
                                Case Else
                                    OCK.SHI.HightSet = 1.5
                                    OCK.SHI.DigitSet = 3S
                            End Select
                        Case &H1US, &H7US, &HBUS, _
                             &HCUS, &H10US, &H16US, _
                            &H1AUS, &H1BUS
                            OCK.SHI.HightSet = 150S
                            OCK.SHI.LowSet = 0S
                        Case Else
                            OCK.SHI.HightSet = 150S
                            OCK.SHI.LowSet = 0S
                    End Select
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kinds 20 and 21 branch on the stored &H5A value. At 2 the fixed end is 105.0 or
                ' -5.0 with one decimal, and at 3 it is the distance between the scaled &H48 and
                ' &H49 values. Otherwise it comes from the rated values in OCK.UDS.
                Case 20S
                    '第一容量PWM用パラメータ
                    If DataRD(SetNo, &H5AS) = 2 Then
                        OCK.SHI.HightSet = 105.0F
                        OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H5CS), False)
                        OCK.SHI.DigitSet = 1
                        Degdgt = DisFmt(1)
                    ElseIf DataRD(SetNo, &H5AS) = 3 Then
                        ' The two values are scaled under DISNO.DISPLAY73 and DISNO.DISPLAY74, and
                        ' their difference becomes the upper limit, so 100 and 20 give 80.
                        Max90Set = MakeText(DISNO.DISPLAY73, DataRD(SetNo, &H48S), False)
                        Max90_1 = MakeText(DISNO.DISPLAY74, DataRD(SetNo, &H49S), False)
                        OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H5CS), False)
                        ' The larger value is always the minuend, so the upper limit is never
                        ' negative.
                        If Max90_1 < Max90Set Then
                            OCK.SHI.HightSet = Max90Set - Max90_1
                        Else
                            OCK.SHI.HightSet = Max90_1 - Max90Set
                        End If
                    Else
                        ' Sensor codes above &H1D show the full rated range. Other codes keep the
                        ' rated high and take the lower limit from the scaled stored &H5C value.
                        If OCK.UDS.sensor > &H1DS Then
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Else
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H5CS), False)
                        End If
                    End If
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 21 mirrors kind 20 downward: the upper limit comes from &H5B. When &H5A
                ' equals 3 the lower limit is the negated distance, so 100 and 20 give -80.
                Case 21S
                    '第一容量PWM用パラメータ
                    If DataRD(SetNo, &H5AS) = 2 Then
                        OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H5BS), False)
                        OCK.SHI.LowSet = -5.0F
                        OCK.SHI.DigitSet = 1
                        Degdgt = DisFmt(1)
                    ElseIf DataRD(SetNo, &H5AS) = 3 Then
                        Max90_1 = MakeText(DISNO.DISPLAY73, DataRD(SetNo, &H48S), False)
                        Max90Set = MakeText(DISNO.DISPLAY74, DataRD(SetNo, &H49S), False)
                        OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H5BS), False)
                        ' The same ordering makes the lower limit zero or negative.
                        If Max90Set < Max90_1 Then
                            OCK.SHI.LowSet = -(Max90_1 - Max90Set)
                        Else
                            OCK.SHI.LowSet = -(Max90Set - Max90_1)
                        End If
                    Else
                        If OCK.UDS.sensor > &H1DS Then
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Else
                            OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H5BS), False)
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        End If
                    End If
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 22 hands off to KeihouHaniChk with &H55, as kind 1 does with &H54.
                Case 22S 'EX-10ユニット圧力
                    th = KeihouHaniChk(&H55S, Degset, Degdgt)
                ' Kinds 23 and 24 show stored values from DataRD without MakeText scaling. The
                ' masked value divided by 8 or 32 equals 2 exactly when SETTYPENew bits &H18 equal
                ' &H10, or bits &H60 equal &H40. The division is exact because the masked value is
                ' a multiple of the divisor.
                Case 23S '開度上限
                    Select Case OCK.PID
                        Case Var_declare.Ecst._OnOff 'OK制御
                            If (SETTYPENew(SetNo) And &H18) / 8 = 2 Then
                                OCK.SHI.HightSet = DataRD(SetNo, &H27S)
                                OCK.SHI.LowSet = DataRD(SetNo, &H28S)
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg062 ' " を(at) "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                th = String.Concat(msgstr)
                            Else
                                OCK.SHI.HightSet = "100.0"
                                OCK.SHI.LowSet = "0.0"
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg062 ' " を(at) "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                th = String.Concat(msgstr)
                            End If
                        ' Other control types show the stored &H27 and &H28 range joined by msg038
                        ' and formatted with Degdgt.
                        Case Else
                            OCK.SHI.HightSet = DataRD(SetNo, &H27S)
                            OCK.SHI.LowSet = DataRD(SetNo, &H28S)
                            ReDim msgstr(4)
                            msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                            msgstr(1) = " "
                            msgstr(2) = My.Resources.msg038 '" 範囲 "
                            msgstr(3) = " "
                            msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                            th = String.Concat(msgstr)
                    End Select
                ' Kind 24 uses &H33, &H34 and the SETTYPENew bits &H60. Under on/off control its
                ' fallback is 0.0 to 100.0 joined by msg062.
                Case 24S '開度下限
                    Select Case OCK.PID
                        Case Var_declare.Ecst._OnOff 'OK制御
                            If (SETTYPENew(SetNo) And &H60) / 32 = 2 Then
                                OCK.SHI.HightSet = DataRD(SetNo, &H33S)
                                OCK.SHI.LowSet = DataRD(SetNo, &H34S)
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg062 ' " を(at) "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                th = String.Concat(msgstr)
                            Else
                                OCK.SHI.HightSet = "100.0"
                                OCK.SHI.LowSet = "0.0"
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg062 ' " を(at) "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                th = String.Concat(msgstr)
                            End If
                        Case Else
                            ' A non-zero stored &H31 shows the stored range joined by msg038. Zero
                            ' falls back to the same rule as on/off control.
                            If DataRD(SetNo, &H31S) <> 0S Then
                                OCK.SHI.HightSet = DataRD(SetNo, &H33S)
                                OCK.SHI.LowSet = DataRD(SetNo, &H34S)
                                ReDim msgstr(4)
                                msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                                msgstr(1) = " "
                                msgstr(2) = My.Resources.msg038 '" 範囲 "
                                msgstr(3) = " "
                                msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                                th = String.Concat(msgstr)
                            Else
                                If (SETTYPENew(SetNo) And &H60) / 32 = 2 Then
                                    OCK.SHI.HightSet = DataRD(SetNo, &H33S)
                                    OCK.SHI.LowSet = DataRD(SetNo, &H34S)
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                    ReDim msgstr(4)
                                    msgstr(0) = Format(OCK.SHI.LowSet, "0.0")
                                    msgstr(1) = " "
                                    msgstr(2) = My.Resources.msg062 ' " を(at) "
                                    msgstr(3) = " "
                                    msgstr(4) = Format(OCK.SHI.HightSet, "0.0")
                                    th = String.Concat(msgstr)
                                End If
                            End If
                    End Select
                ' Kind 25 runs from the scaled stored &H4F value up to the rated high of OCK.UDS.
                Case 25S '油圧保持最小period
                    OCK.SHI.HightSet = OCK.UDS.RatedHeight
                    OCK.SHI.LowSet = MakeText(nCom, DataRD(SetNo, &H4FS), False)
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 26 runs from the rated low up to the scaled stored &H4E value.
                Case 26S '油圧出力下限開度
                    OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H4ES), False)
                    OCK.SHI.LowSet = OCK.UDS.RatedLow
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 27 is symmetric around zero and uses the stored &H21 value. For sensor
                ' codes above &H1D the raw value is divided by 10, rounded to two decimals and
                ' clamped to ±100, so 1234 gives 123.4 and then 100.00 and -100.00. Otherwise both
                ' ends are scaled by MakeText under nCom and keep the command's decimal count.
                Case 27S
                    If OCK.UDS.sensor > &H1DS Then
                        ' CSng converts before the division so the tenth is kept, and Format then
                        ' rounds to two decimals.
                        OCK.SHI.HightSet = Format(CSng(DataRD(SetNo, &H21S)) / 10 ^ 1S, "0.00")
                        OCK.SHI.LowSet = Format(CSng(-DataRD(SetNo, &H21S)) / 10 ^ 1S, "0.00")
                        OCK.SHI.DigitSet = 2S
                        ' The clamps bound the shown range to ±100 whatever the stored value is.
                        If OCK.SHI.HightSet > 100.0F Then OCK.SHI.HightSet = 100.0F
                        If OCK.SHI.LowSet < -100.0F Then OCK.SHI.LowSet = -100.0F
                        ReDim msgstr(4)
                        msgstr(0) = Format(OCK.SHI.LowSet, "0.00")
                        msgstr(1) = " "
                        msgstr(2) = My.Resources.msg038 '" 範囲 "
                        msgstr(3) = " "
                        msgstr(4) = Format(OCK.SHI.HightSet, "0.00")
                        th = String.Concat(msgstr)
                    Else
                        OCK.SHI.HightSet = MakeText(nCom, DataRD(SetNo, &H21S), False)
                        OCK.SHI.LowSet = MakeText(nCom, -DataRD(SetNo, &H21S), False)
                        OCK.SHI.DigitSet = Degset
                        ReDim msgstr(4)
                        msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                        msgstr(1) = " "
                        msgstr(2) = My.Resources.msg038 '" 範囲 "
                        msgstr(3) = " "
                        msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                        th = String.Concat(msgstr)
                    End If
                ' Kind 29 uses the same limits and formatting rules as kind 10.
                Case 29S '不感帯
                    If OCK.UDS.sensor > &H1DS Then
                        OCK.SHI.HightSet = 1000S
                        OCK.SHI.DigitSet = 1S
                        Degdgt = DisFmt(1S)
                    Else
                        OCK.SHI.HightSet = OCK.UDS.InputSpan
                    End If
                    OCK.SHI.LowSet = 0S
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
                ' Kind 30 is the symmetric form of kind 13, using the same 20 percent of the span
                ' as both the upper and the negated lower limit. A raw span of 1000 with Degset 1
                ' gives -20.0 to 20.0, and an InputSpan of 50 gives -10 to 10.
                Case 30S '差圧
                    SpanHigh = DataRD(SetNo, &H48S)
                    SpanLow = DataRD(SetNo, &H49S)
                    If OCK.UDS.sensor > &H1DS Then
                        Max90_1 = (Math.Abs(SpanHigh - SpanLow) * 20) / 100
                        OCK.SHI.HightSet = Fix(Max90_1) / (10 ^ Degset)
                        OCK.SHI.LowSet = -Fix(Max90_1) / (10 ^ Degset)
                    Else
                        Max90_1 = (OCK.UDS.InputSpan * 20) / 100
                        OCK.SHI.HightSet = Fix(Max90_1)
                        OCK.SHI.LowSet = -Fix(Max90_1)
                    End If
                    ReDim msgstr(4)
                    msgstr(0) = Format(OCK.SHI.LowSet, Degdgt)
                    msgstr(1) = " "
                    msgstr(2) = My.Resources.msg038 '" 範囲 "
                    msgstr(3) = " "
                    msgstr(4) = Format(OCK.SHI.HightSet, Degdgt)
                    th = String.Concat(msgstr)
            End Select
        End If
        ' The text goes back to the caller, and OCK.SHI keeps the limits set above until another
        ' call changes them.
        MakeHani = th
    End Function
End Module
