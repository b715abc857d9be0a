' Turns one ECU's row of raw readings into the text and unit labels of the main display form.
' DataShow1 walks each address column, fills empty readings with 0, sends each value through
' MakeText for its display text, then sets the unit label from the type bits of Com_Tbt and the
' current sensor number. MakeText reads the format bits of Com_Sbt for the command number: a zero
' upper field gives a scaled or time-formatted number, and any other upper field turns the value
' into a Selmsg resource key. Both methods read shared state such as OCK.UDS, ReadNo1 and DataRD.
' MakeText also writes OCK.UDS.Point in one branch, so its results depend on the order of calls.
Partial Module Header

    '------------------------------------------------------------------------------------------------
    '       Data Display on the screen
    '   引数    i :Ecu番号(0番スタート)
    '   返り値  なし
    '   機能    読み込んだデータをそれぞれの設定により
    '           Format変換して　表示する
    '   備考    QRコードアドレスは別枠
    '------------------------------------------------------------------------------------------------
    Public Sub DataShow1(ByVal i As Short)

        ' Runs over the first AdrNo columns of row i of DataRD_copy. Column c pairs with text box
        ' c and with entry c + 1 of Com_Sbt and Com_Tbt, so command numbers start at 1.
        Dim col As Integer
        Dim k As Integer

        For col = 0 To AdrNo - 1
            'データが空の時０とする
            If DataRD_copy(i, col) = Nothing Then
                ' Writing 0 back changes the stored copy as well as the display, so a later reader
                ' of this row sees 0 instead of an empty entry.
                DataRD_copy(i, col) = 0
            End If

            'BCS1Text.Textの形式に変換(02X04)
            'Com_Sbt(@)の上位１バイトが
            '0:そのまま表示
            '1:Scl:/10 表示形式 0.0
            '2:Scl1:Com_Tbt(@)の中から取得 表示形式　制御ボードROMに保存されている
            '               表示形式を参照してください。
            '3:Scl1:Com_Tbt(@)の中から取得 表示形式　制御ボードROMに保存されている
            '               表示形式を参照してください。
            '4:00:00
            '5:LPG①表示** ②**③**.がついて　5バイト必要
            '6:0.000形式

            If (col = 38 Or col = 50) Then
                ' In columns 38 and 50 a raw 0 is shown as the fixed text "0.5" instead of going
                ' through MakeText; any other value is formatted normally.
                If DataRD_copy(i, col) = 0 Then
                    MainDisp.BCSText(col).Text = "0.5"
                Else
                    MainDisp.BCSText(col).Text = MakeText(col + 1, DataRD_copy(i, col))
                End If
            ElseIf col = 6 Or col = 9 Or col = 12 Or col = 15 Or _
                   col = 18 Or col = 21 Or col = 24 Or col = 27 Or col = 30 Then

                ' In every third column from 6 to 30, a raw -1 is shown as "----" instead of being
                ' formatted.
                If DataRD_copy(i, col) = -1 Then
                    MainDisp.BCSText(col).Text = "----"
                Else
                    MainDisp.BCSText(col).Text = MakeText(col + 1, DataRD_copy(i, col))
                End If
            ElseIf col = 0 Then
                ' Column 0 passes 1, which equals col + 1, so this branch formats exactly like the
                ' general one below.
                MainDisp.BCSText(col).Text = MakeText(1, DataRD_copy(i, col))
            Else
                MainDisp.BCSText(col).Text = MakeText(col + 1, DataRD_copy(i, col))
            End If

            'データの単位を表示
            Select Case Com_Tbt(col + 1) And &H7I  '変換データの種別取得下位3ビット
                ' Only the low three bits of Com_Tbt choose the label. Values other than 1 and 3
                ' leave the label text as it was.
                Case 1
                    ' For columns 91 and 92, column 90 of the same row decides: when it is 2 the
                    ' label is "%" and the sensor-based choice below is skipped.
                    If col = 91 Or col = 92 Then  'AFFUEL
                        If DataRD_copy(i, 90) = 2 Then
                            MainDisp.BCSLbl(col).Text = "%"
                            Continue For    '次へ
                        End If
                    End If

                    ' The sensor number picks the unit family, and bit &H40 of Com_Tbt picks
                    ' between the two resource strings within it. Sensors 36 to 43, and numbers in
                    ' no listed range, leave the label unchanged.
                    Select Case OCK.UDS.sensor
                        Case 0 To 14
                            If (Com_Tbt(col + 1) And &H40I) <> 0 Then   '0100 0000:BCS1(℃、㎪、㎏)
                                MainDisp.BCSLbl(col).Text = My.Resources.msgtani006
                            Else
                                MainDisp.BCSLbl(col).Text = My.Resources.msgtani001
                            End If
                        Case 15 To 29, 44 To 51
                            If (Com_Tbt(col + 1) And &H40I) <> 0 Then   '0100 0000:BCS1(℃、㎪、㎏)
                                MainDisp.BCSLbl(col).Text = My.Resources.msgtani007
                            Else
                                MainDisp.BCSLbl(col).Text = My.Resources.msgtani002
                            End If

                        Case 30, 31, 32, 33, 34, 35
                            ' For sensors 30 to 35, bit &H8 gives "%" first. Without that bit, the
                            ' label is msgtani009 when bit &H40 is set and empty otherwise.
                            If (Com_Tbt(col + 1) And &H8I) <> 0 Then   '1000 0000:occsの%付加フラグ
                                MainDisp.BCSLbl(col).Text = "%"
                            Else
                                MainDisp.BCSLbl(col).Text = IIf((Com_Tbt(col + 1) And &H40I) <> 0, My.Resources.msgtani009, "")
                            End If
                        Case 36 To 43
                    End Select
                Case 3
                    ' For type 3 the label follows the result of RollRight on the bits above the
                    ' low three. Results not listed leave the label unchanged.
                    Select Case RollRight(Com_Tbt(col + 1) And &HF8I, 3)
                        Case 2  '⇔
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani010
                        Case 3  '0:00:00 表示
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani005
                        Case 4  '○●
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani004
                        Case 5  'A
                            MainDisp.BCSLbl(col).Text = "A"
                        Case 6  '%
                            MainDisp.BCSLbl(col).Text = "%"
                        Case 7  'mg/st
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani008
                        Case 10  '゜CA(Varチェック用)
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani014
                        Case 12
                            MainDisp.BCSLbl(col).Text = My.Resources.msgtani013
                    End Select
            End Select
        Next col

        ' k is 1 only when column 134 lies strictly between 6 and 1000; for example, 500 gives 1
        ' and 1000 gives 0.
        If 6.0# < DataRD_copy(i, 134) AndAlso DataRD_copy(i, 134) < 1000.0# Then
            k = 1
        Else
            k = 0
        End If
        ' Text box 117 is refreshed when k is set, when column 134 is above 1003, or when it is
        ' empty. Values up to 6 and from 1000 to 1003 leave the box as it was; for example, 1002
        ' skips the update and 1004 performs it.
        If k Or 1003.0# < DataRD_copy(i, 134) Or DataRD_copy(i, 134) = "" Then
            ' The last of the AdrNo_all columns lies outside the loop above. Its empty case is
            ' filled with 0 here before MakeText1 formats it with command number AdrNo_all.
            If DataRD_copy(i, AdrNo_all - 1) = Nothing Then
                DataRD_copy(i, AdrNo_all - 1) = 0
            End If
            MainDisp.BCSText(117).Text = MakeText1(AdrNo_all, DataRD_copy(i, AdrNo_all - 1), False)
        End If

        ' These two labels are decided by ReadNo1, not by the parameter i. After a download they
        ' copy the label just set for column 0.
        If downloaded_flag(ReadNo1) = True Then
            MainDisp.pvtanilbl.Text = MainDisp.BCSLbl(0).Text
            MainDisp.svtanilbl.Text = MainDisp.BCSLbl(0).Text
        Else
            ' ParaChk runs before the sensor number is read here, and the ranges match those used
            ' for the column labels. Sensors 36 to 43 leave both labels unchanged.
            ParaChk(ReadNo1)
            Select Case OCK.UDS.sensor
                Case 0 To 14
                    MainDisp.pvtanilbl.Text = "℃"
                    MainDisp.svtanilbl.Text = "℃"
                Case 15 To 29, 44 To 51
                    MainDisp.pvtanilbl.Text = "゜F"
                    MainDisp.svtanilbl.Text = "゜F"
                Case 30, 31, 32, 33, 34, 35
                    MainDisp.pvtanilbl.Text = ""
                    MainDisp.svtanilbl.Text = ""
            End Select
        End If

        '### 2010.09.26追加 ###
        If DataRD_copy(i, 93) = 0 Then
            ' Column 93 switches the time unit label: 0 gives msgtani011 and any other value gives
            ' msgtani012.
            MainDisp.timetanilbl.Text = My.Resources.msgtani011
        Else
            MainDisp.timetanilbl.Text = My.Resources.msgtani012
        End If

    End Sub

    '======================================================================================================
    '                               データの表示形式を整える関数
    '======================================================================================================
    ' 引数　 Data     :変換対象データ
    '-------------------------------------------------------------
    '戻り値　i　の整形変換済みデータ
    '-------------------------------------------------------------
    Function MakeText(ByVal nCom As Short, ByVal Data As Short, Optional ByVal GrpBit As Boolean = False) As String

        ' MakeText returns either a formatted number or a selection message. The upper field of
        ' Com_Sbt(nCom) decides: zero means numeric formatting by the low three bits, and nonzero
        ' means a Selmsg lookup. GrpBit is not read.
        Dim hh As String
        Dim mm As String
        Dim nsc As Double
        Dim u As Short
        Dim Idx As Integer
        Dim scmsg As String
        Dim tmp_Com_Sbit As Short
        Dim tmp_Add_seg As Short
        Dim Com_Add_byte(31) As Short

        'セレクトカウント用のAdd値を初期化
        Com_Add_byte(0) = 0
        ' These are base numbers for Selmsg resource keys, indexed by tmp_Com_Sbit, the field of
        ' Com_Sbt under mask &H1F00. The key number is base plus Data; for example, field 3 with
        ' Data 2 gives 9 + 2 = 11 and the key "Selmsg011".
        Com_Add_byte(1) = 179   '0x0B3
        Com_Add_byte(2) = 185   '0x0B9
        Com_Add_byte(3) = 9     '0x009
        Com_Add_byte(4) = 45    '0x02D
        Com_Add_byte(5) = 0
        Com_Add_byte(6) = 0
        Com_Add_byte(7) = 64    '0x040
        Com_Add_byte(8) = 93    '0x05D
        Com_Add_byte(9) = 0
        Com_Add_byte(10) = 0
        Com_Add_byte(11) = 80   '0x050
        Com_Add_byte(12) = 197  '0x0C5
        Com_Add_byte(13) = 97  '0x061
        Com_Add_byte(14) = 167  '0x0A7
        Com_Add_byte(15) = 195  '0x0C3
        Com_Add_byte(16) = 173  '0x0AD
        Com_Add_byte(17) = 175  '0x0AF
        Com_Add_byte(18) = 177  '0x0B1
        Com_Add_byte(19) = 116  '0x074
        Com_Add_byte(20) = 118  '0x076
        Com_Add_byte(21) = 122  '0x07A
        Com_Add_byte(22) = 125  '0x07D
        Com_Add_byte(23) = 90  '0x05A
        Com_Add_byte(24) = 95  '0x05F
        Com_Add_byte(25) = 100  '0x064
        Com_Add_byte(26) = 128  '0x080
        Com_Add_byte(27) = 130  '0x082
        Com_Add_byte(28) = 135  '0x087
        Com_Add_byte(29) = 147  '0x093
        Com_Add_byte(30) = 102  '0x066
        Com_Add_byte(31) = 169  '0x0A9

        'Com_Sbt(@)の下位3ビットが
        '0:そのまま表示
        '1:Scl:/10 
        '2:Scl:/10 ThrottleDutyRate等にて一括表示
        '3:0.000形式のデータ
        '4:0.00形式のデータ
        'Com[Nn].SBitより変換形式を切り替える
        tmp_Com_Sbit = RollRight(Com_Sbt(nCom) And &H1F00I, 8)

        'Com_Sbit判定により取得データを置き換える
        Select Case tmp_Com_Sbit

            ' Every branch of this case returns or exits. The Selmsg lookup below is therefore
            ' reached only when tmp_Com_Sbit is nonzero, and entry 0 of Com_Add_byte is never
            ' used.
            Case 0  '上位１バイトが0の場合
                Select Case Com_Sbt(nCom) And &H7I
                    Case 0
                        ' When nCom is one of the 15 entries of time_type_com_no, Data counts
                        ' minutes; for example, 125 becomes "02:05".
                        For Idx = 0 To 14
                            '時刻データの変換
                            If nCom = time_type_com_no(Idx) Then
                                hh = Format(Data \ 60, "00")
                                mm = Format(Data Mod 60, "00")
                                Return hh & ":" & mm
                            End If
                            ' At Idx 13 the plain number text is stored as the result, but the
                            ' loop goes on. A match at Idx 14 still returns the time form; with no
                            ' match, Exit Function returns the stored text.
                            If Idx = 13 Then  'エンジン回転数の変換
                                MakeText = Format(Data, "")
                            End If
                        Next Idx
                        Exit Function

                    Case 1
                        ' For example, 235 becomes "23.5". Cases 4 and 3 divide by 100 and 1000
                        ' the same way, giving "2.35" and "0.235".
                        nsc = Data / 10.0
                        Return Format(nsc, "0.0")

                    Case 4
                        nsc = Data / 100.0
                        Return Format(nsc, "0.00")

                    Case 3
                        nsc = Data / 1000.0
                        Return Format(nsc, "0.000")

                    Case 2
                        ' u is the result of RollRight on the bits above the low three. It chooses
                        ' the scaling for each item, often together with the sensor number.
                        u = RollRight(Com_Sbt(nCom) And &HF8I, 3)
                        Select Case u
                            Case 10, 29     ' ADVance / ﾌｧﾝ回転 / ﾌｧﾝﾊﾟﾙｽ(ck)
                                ' Sensors 1, 7, 11, 12, 16, 22, 26, 27 and 30 to 35 show one
                                ' decimal; any other sensor shows the raw value.
                                Select Case OCK.UDS.sensor
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        nsc = Data / 10.0
                                        Return Format(nsc, "0.0")
                                    Case 30, 31, 32, 33, 34, 35
                                        nsc = Data / 10.0
                                        Return Format(nsc, "0.0")
                                    Case Else
                                        nsc = Data
                                        Return Format(nsc, "")
                                End Select

                            Case 14, 15, 16
                                ' OCK.UDS.Point is read as stored. In this code it is written only
                                ' by the Case Else branch of this Select, so its value depends on
                                ' earlier calls. It sets both the divisor 10 ^ Point and the
                                ' format string taken from arrTen.
                                Idx = OCK.UDS.Point
                                scmsg = arrTen(Idx)
                                Select Case OCK.UDS.sensor
                                    Case 30, 31, 32, 33, 34, 35
                                        ' For example, Point 2 and Data 1234 give 12.34, formatted
                                        ' with arrTen(2).
                                        nsc = Data / (10 ^ Idx)
                                        Return Format(nsc, scmsg)
                                    Case Else
                                        nsc = Data / 10.0
                                        Return Format(nsc, "0.0")
                                End Select

                            Case 9, 17, 19     '0.0表示  scl/10 speed(ck), throttlePos2(ck), ambient(ck)
                                Idx = OCK.UDS.Point
                                scmsg = arrTen(Idx)
                                Select Case OCK.UDS.sensor
                                    Case 30, 31, 32, 33, 34, 35
                                        nsc = Data / (10 ^ Idx)
                                        Return Format(nsc, scmsg)
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        nsc = Data / 10.0
                                        Return Format(nsc, "0.0")
                                    Case Else
                                        nsc = Data
                                        Return Format(nsc, "")
                                End Select

                            Case 20, 21 'targetidle(ck1), targetidleIT(ck1)
                                ' Column 90 of DataRD for ReadNo1, not DataRD_copy, decides here.
                                ' When it is 2 the value is shown with one decimal; otherwise the
                                ' stored point is used.
                                If DataRD(ReadNo1, 90) = 2 Then
                                    nsc = Data / 10.0
                                    Return Format(nsc, "0.0")
                                Else
                                    Idx = OCK.UDS.Point
                                    scmsg = arrTen(Idx)
                                    nsc = Data / 10 ^ Idx
                                    Return Format(nsc, scmsg)
                                End If

                            Case 27 ' /Scl100
                                Select Case OCK.UDS.sensor
                                    Case 30, 31, 32, 33, 34, 35
                                        ' Sensors 30 to 35 divide by 100; for example, 1234 gives
                                        ' "12.34".
                                        nsc = Data / (10 ^ 2)
                                        Return Format(nsc, "0.00")
                                    Case 1, 7, 11, 12, 16, 22, 26, 27
                                        nsc = Data / 10.0
                                        Return Format(nsc, "0.0")
                                    Case Else
                                        nsc = Data
                                        Return Format(nsc, "")
                                End Select

                            Case Else
                                ' This branch stores DP_Point(ReadNo1) into OCK.UDS.Point. Later
                                ' calls for items 9, 14 to 17, 19, 20 and 21 read that stored
                                ' value.
                                OCK.UDS.Point = DP_Point(ReadNo1)
                                Idx = DP_Point(ReadNo1)
                                scmsg = arrTen(Idx)
                                nsc = Data / (10 ^ Idx)
                                Return Format(nsc, scmsg)

                        End Select

                    ' Low-bit values 5 to 7 leave without setting a result, so the String result
                    ' is Nothing.
                    Case Else
                        Exit Function

                End Select

            Case Else


        End Select

        'Com_Sbit判定時にAddバイト数を変更
        tmp_Add_seg = Com_Add_byte(tmp_Com_Sbit)

        ' The base from Com_Add_byte is replaced for two command numbers. Item 33 uses 182 when
        ' OCK.PID differs from Ecst._PID. Item 107 uses 191, 193 or 169, chosen by columns 83 and
        ' 84 of DataRD compared with 18 and by bit &H2 of OPUSENew.
        Select Case nCom
            Case 33 'coolent
                If OCK.PID <> Ecst._PID Then
                    tmp_Add_seg = 182
                End If
            Case 107 'RPMPT
                If Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) <> 18 Then
                    tmp_Add_seg = 191
                ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    tmp_Add_seg = 191
                ElseIf (OPUSENew(ReadNo1) And &H2) <> 0 AndAlso Val(DataRD(ReadNo1, 83)) <> 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    tmp_Add_seg = 193
                Else
                    tmp_Add_seg = 169
                End If

        End Select

        'BCS2選択時、Com_Tbitにより表示文が切り替わる箇所変更 2014.6.13 + 1する
        Select Case nCom
            ' For item 107 these conditions repeat the ones that chose the base above, so each
            ' branch pairs with its base. In the first three, column 106 picks base or base + 1
            ' and Data is ignored. In the last, base 169 plus Data gives the key.
            Case 107 'RPMPT
                If Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) <> 18 Then
                    If (Val(DataRD(ReadNo1, 106)) = 0) Or (Val(DataRD(ReadNo1, 106)) = 2) Then
                        ' For example, base 191 with column 106 equal to 0 gives "Selmsg191", and
                        ' a value of 1 gives "Selmsg192". A key with no resource returns an empty
                        ' string.
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000"))
                        End If
                    Else
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000"))
                        End If
                    End If
                ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    If (Val(DataRD(ReadNo1, 106)) = 0) Or (Val(DataRD(ReadNo1, 106)) = 2) Then
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000"))
                        End If
                    Else
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000"))
                        End If
                    End If
                ElseIf (OPUSENew(ReadNo1) And &H2) <> 0 AndAlso Val(DataRD(ReadNo1, 83)) <> 18 AndAlso Val(DataRD(ReadNo1, 84)) = 18 Then
                    ' In this branch, column 106 equal to 0 or 1 keeps the base, unlike the
                    ' branches above, where 0 or 2 does.
                    If (Val(DataRD(ReadNo1, 106)) = 0) Or (Val(DataRD(ReadNo1, 106)) = 1) Then
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg, "000"))
                        End If
                    Else
                        If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000")) = Nothing Then
                            Return ""
                        Else
                            Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + 1, "000"))
                        End If
                    End If
                Else
                    If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + Data, "000")) = Nothing Then
                        Return ""
                    Else
                        Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + Data, "000"))
                    End If
                End If
            Case Else
                ' All other items use base plus Data; for example, base 64 and Data 3 give
                ' "Selmsg067". A missing resource gives an empty string.
                If My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + Data, "000")) = Nothing Then
                    Return ""
                Else
                    Return My.Resources.ResourceManager.GetString("Selmsg" & Format(tmp_Add_seg + Data, "000"))
                End If
        End Select

    End Function


End Module
