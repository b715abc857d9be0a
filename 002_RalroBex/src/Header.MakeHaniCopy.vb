' Builds the display text for the allowed range of setting item nCom and, along the way, writes
' the matching limits and decimal count into OCK.SHI (LowSet, HightSet, DigitSet, and for dual
' ranges LowSet_mul and HightSet_mul), which callers can read after the call. Items flagged by bit
' &H2000 of Com_Sbt are shown as a minutes:seconds span built from Com_Max. All other items first
' get a decimal count from field 71 of the loaded or copied record. A 5-bit field of Com_Sbt then
' picks how the limits are derived: from Com_Min/Com_Max, from record fields via DataRD_copy and
' MakeText, from OCK.UDS ratings, or from fixed tables. The function reads shared state only, so
' SetNo, ReadNo1, OCK.PID, OCK.UDS and the record arrays must be filled before it is called.
Imports ShinkoTechChart
Imports System.Resources
Imports RalroBex.Var_declare

Partial Module Header
    Function MakeHani_copy(ByVal nCom As UShort) As String

        ' Number of decimal places shown for the item; if neither LoadflgCH nor Copytflg is set
        ' for ReadNo1, it keeps the default 0.
        Dim nDigatSet As Short

        ' Format pattern indexed by decimal count: index 2 gives "0.00", so 12.5 prints as
        ' "12.50".
        Dim wFMT As String() = {"0", "0.0", "0.00", "0.000"}
        ' Caption table with 32 entries, one for each value of the 5-bit field under mask &H1F00;
        ' each entry is the number of the btnNNN resource whose text is shown instead of a numeric
        ' range.
        Dim hani06() As Short = {0, 33, 81, 72, 75, 0, 0, 61, 45, 0, 0, 99, 127, 102, 0, 0, 58, 90, 101, 88, 91, 95, 97, 49, 100, 108, 94, 0, 82, 84, 118, 107}		'05H 06H 18kei

        ' Stays Nothing on any path that does not assign it, and Nothing is then what the function
        ' returns.
        Dim HaniText As String = Nothing

        Dim Min, Sec As String
        Dim DigitFMT As String
        Dim work As Short

        ' Bit &H2000 of the item's type word marks a time value; these items skip the decimal
        ' logic and are shown as 00:00 up to Com_Max split into minutes and seconds.
        If (Com_Sbt(nCom) And &H2000) Then
            ' These nine items, 7 to 31 in steps of 3, get a "----" choice in front of the time
            ' span, joined by resource msg062.
            If (nCom = 7 Or nCom = 10 Or nCom = 13 Or nCom = 16 Or nCom = 19 Or nCom = 22 Or nCom = 25 Or nCom = 28 Or nCom = 31) Then
                ' Integer division and Mod split the seconds count: a Com_Max of 125 gives "02"
                ' and "05", shown as 02:05.
                Min = Format(Com_Max(nCom) \ 60, "00")
                Sec = Format(Com_Max(nCom) Mod 60, "00")
                HaniText = "----" & My.Resources.msg062 & "00:00 " & My.Resources.msg038 & " " & Min & ":" & Sec '00:00 ~ の変更に対応
            Else
                ' Same split as above, without the leading "----" entry.
                Min = Format(Com_Max(nCom) \ 60, "00")
                Sec = Format(Com_Max(nCom) Mod 60, "00")
                HaniText = "00:00 " & My.Resources.msg038 & " " & Min & ":" & Sec '00:00 ~ の変更に対応
            End If
        Else

            ' The first true flag wins. When LoadflgCH is set, the loaded record is read through
            ' DataRD_copy and Copytflg is not looked at; only otherwise is the source equipment
            ' record read through DataRD.
            Select Case True
                Case LoadflgCH(ReadNo1)
                    Select Case DataRD_copy(ReadNo1, 71)
                        ' Field 71 values 30 to 35 take their decimal count from field 74; the
                        ' eight listed values use one decimal; anything else uses none.
                        Case "30" To "35"
                            nDigatSet = DataRD_copy(ReadNo1, 74)
                        Case "1", "7", "11", "12", "16", "22", "26", "27"

                            nDigatSet = 1

                        Case Else
                            nDigatSet = 0
                    End Select
                ' Same rules as the loaded branch, but fields 71 and 74 come from the record of
                ' _nSourceEqNo.
                Case Copytflg(ReadNo1)
                    Select Case DataRD(_nSourceEqNo, 71)
                        Case "30" To "35"
                            nDigatSet = DataRD(_nSourceEqNo, 74)
                        Case "1", "7", "11", "12", "16", "22", "26", "27"
                            nDigatSet = 1
                        Case Else
                            nDigatSet = 0
                    End Select
            End Select

            ' Stored before the range is chosen, so cases that do not set DigitSet themselves keep
            ' this count.
            OCK.SHI.DigitSet = nDigatSet
            ' wFMT has four entries, so the decimal count must lie from 0 to 3 here.
            DigitFMT = wFMT(nDigatSet)

            ' Bits 3 to 7 of the item's type word, masked by &HF8 and moved down by RollRight,
            ' choose which case below derives the limits.
            work = RollRight(Com_Sbt(nCom) And &HF8, 3)

            ' A value with no Case here, such as 18, 28 or 31, leaves HaniText as Nothing, and
            ' this branch sets no limits.
            Select Case work
                Case 0 'レンジに範囲
                    ' The raw table limits go in first; the numeric path below overwrites both,
                    ' while the caption path keeps them.
                    OCK.SHI.LowSet = Com_Min(nCom)
                    OCK.SHI.HightSet = Com_Max(nCom)
                    ' Bits 8 to 12 (mask &H1F00) choose between a numeric range (0) and a fixed
                    ' caption taken from hani06.
                    work = RollRight(Com_Sbt(nCom) And &H1F00, 8)
                    Select Case work
                        Case 0
                            ' Items 39 and 51 show a fixed "0.5", resource msg062 and "1" as the
                            ' lower part instead of the computed LowSet, which is still stored for
                            ' them.
                            If nCom = 39 Or nCom = 51 Then
                                OCK.SHI.LowSet = MakeText(nCom, Com_Min(nCom), False)
                                OCK.SHI.HightSet = MakeText(nCom, Com_Max(nCom), False)
                                HaniText = "0.5" & My.Resources.msg062 & "1 " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            Else
                                ' The values MakeText returns for the raw table limits become the
                                ' stored limits and are formatted with DigitFMT.
                                OCK.SHI.LowSet = MakeText(nCom, Com_Min(nCom), False)
                                OCK.SHI.HightSet = MakeText(nCom, Com_Max(nCom), False)
                                HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            End If
                        Case Else
                            ' The caption number comes from hani06: a field value of 1 gives 33,
                            ' so the text of resource btn033 is shown.
                            Dim BtnNo As Short = hani06(work)
                            Select Case nCom
                                Case 33 '①伝送機能
                                    ' Every control type other than Ecst._PID shows caption 115
                                    ' (&H73), so hani06 decides the caption only for that type.
                                    If OCK.PID <> Ecst._PID Then BtnNo = &H73 '19/12/21 データセット時のCONFIRMと同一のコードをAUTOに選択時、誤表示となる現象に対応
                                ' Each of these items uses its own number as the caption number,
                                ' since &H43 is 67, &H45 is 69, &H53 is 83, &H55 is 85 and &H40 is
                                ' 64; item 67 thus shows resource btn067.
                                Case 67 'Ch фPV
                                    BtnNo = &H43
                                Case 69 'Ch фPV
                                    BtnNo = &H45
                                Case 83 'Ch фPV
                                    BtnNo = &H53
                                Case 85 'Ch фPV
                                    BtnNo = &H55
                                Case 64 'SetVALUE
                                    BtnNo = &H40
                            End Select
                            ' Format pads the number to three digits to form the resource name;
                            ' ResourceManager.GetString returns Nothing when no resource has that
                            ' name.
                            HaniText = My.Resources.ResourceManager.GetString("btn" & Format(BtnNo, "000"))
                    End Select
                Case 1 '29H 1a
                    ' The range text comes wholly from KeihouHaniChk with selector 84 and the
                    ' current decimals; this branch itself stores no limits.
                    HaniText = KeihouHaniChk(84, nDigatSet, DigitFMT)
                Case 2 '28H 1a
                    Dim RangeHigh, RangeLow As Single
                    ' Each bound is the raw field divided by 10 to the decimal count, formatted
                    ' and read back, so it is rounded to those decimals: a field 72 of 1500 with
                    ' one decimal gives 150.0.
                    RangeHigh = Format(CSng(DataRD_copy(SetNo, 72)) / 10 ^ nDigatSet, DigitFMT)
                    RangeLow = Format(CSng(DataRD_copy(SetNo, 73)) / 10 ^ nDigatSet, DigitFMT)
                    ' The smaller value becomes LowSet whichever field held it, so a reversed
                    ' range still displays low first; equal values take the Else branch with the
                    ' same result.
                    If RangeLow < RangeHigh Then
                        OCK.SHI.HightSet = RangeHigh
                        OCK.SHI.LowSet = RangeLow
                    Else
                        OCK.SHI.HightSet = RangeLow
                        OCK.SHI.LowSet = RangeHigh
                    End If
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                    ' For item 123, the six axis labels run from HightSet down to LowSet in five
                    ' equal steps: limits 150 and -20 give a step of 34 and labels 150, 116, 82,
                    ' 48, 14 and -20.
                    If nCom = 123 Then
                        Dim CNT As Integer = 0
                        Do
                            MainDisp.ziku_lbl(CNT).Text = Format(OCK.SHI.HightSet - ((OCK.SHI.HightSet - OCK.SHI.LowSet) / 5) * CNT, DigitFMT)
                            CNT += 1
                        Loop While (CNT <= 5)
                    End If
                Case 3    '2aH 1a
                    ' When bits &H18 of SETTYPE equal &H10, the lower limit drops to -5 instead of
                    ' 0; the upper limit comes from field 39.
                    OCK.SHI.LowSet = IIf((SETTYPE(SetNo) And &H18) = &H10, -5, 0)
                    OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 39), False)
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 4 '2bH 1a
                    OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 40), False)
                    ' Mirror of the previous case: the lower limit comes from field 40, and the
                    ' same bit test lifts the upper limit from 100 to 105.
                    OCK.SHI.HightSet = IIf((SETTYPE(SetNo) And &H18) = &H10, 105, 100)
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 5 '2cH 1a
                    ' Cases 5 and 6 repeat cases 3 and 4, with bits &H60 tested against &H40 and
                    ' fields &H33 (51) and 52.
                    OCK.SHI.LowSet = IIf((SETTYPE(SetNo) And &H60) = &H40, -5, 0)
                    OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, &H33), False)
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 6   '2dH 1a
                    OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 52), False)
                    OCK.SHI.HightSet = IIf((SETTYPE(SetNo) And &H60) = &H40, 105, 100)
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 7 '41H 1a
                    ' With bit &H100 of OPUSE set, the range has a positive part (HightSet,
                    ' LowSet) and a negative part (HightSet_mul, LowSet_mul); without it, a single
                    ' range is built further down.
                    If OPUSE(SetNo) And &H100 Then
                        Select Case OCK.PID
                            Case Ecst._OnOff

                                ' The positive part is taken from fields 39 and 40 when bits 24
                                ' (&H18) of SETTYPE equal 16; otherwise it is the fixed 0.0 to
                                ' 100.0.
                                If (SETTYPE(SetNo) And 24) = 16 Then
                                    OCK.SHI.HightSet = MakeText(40, DataRD_copy(SetNo, 39), False)
                                    OCK.SHI.LowSet = MakeText(41, DataRD_copy(SetNo, 40), False)
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                End If
                                ' The negative part passes the negated fields 51 and 52 to
                                ' MakeText; without this bit pattern it defaults to -100.0 to 0.0.
                                If (SETTYPE(SetNo) And &H60) = &H40 Then
                                    OCK.SHI.HightSet_mul = MakeText(52, -DataRD_copy(SetNo, 51), False)
                                    OCK.SHI.LowSet_mul = MakeText(53, -DataRD_copy(SetNo, 52), False)
                                Else
                                    OCK.SHI.HightSet_mul = "-100.0"
                                    OCK.SHI.LowSet_mul = "0.0"
                                End If
                                '正のみ
                                '負のみ
                                If OCK.SHI.LowSet = OCK.SHI.LowSet_mul Then 'lowの値が "0" のみ
                                    ' When both lower ends are equal, the text is a three-point
                                    ' chain joined by msg062: with the defaults it reads -100.0,
                                    ' 0.0, 100.0.
                                    HaniText = Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                Else
                                    ' When the positive part starts at or above the end of the
                                    ' negative part there is a gap, so all four points are listed
                                    ' in rising order, for example -100.0, -5.0, 10.0, 100.0.
                                    If OCK.SHI.LowSet >= OCK.SHI.LowSet_mul Then 'lowの値が "0" より大
                                        HaniText = Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                    Else
                                        ' When the positive lower end falls inside the negative
                                        ' part, the two parts overlap and the positive lower end
                                        ' is listed before the negative one.
                                        If OCK.SHI.LowSet < OCK.SHI.LowSet_mul AndAlso OCK.SHI.LowSet >= OCK.SHI.HightSet_mul Then
                                            HaniText = Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                        Else
                                            ' Otherwise the positive lower end lies below the
                                            ' whole negative part and is listed first.
                                            HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                        End If
                                    End If
                                End If

                            Case Else
                                ' With field 49 at 0, the two parts are shown as separate pieces;
                                ' the positive pair is joined by msg038 and the other joins use
                                ' msg062.
                                If DataRD_copy(SetNo, 49) = 0 Then
                                    OCK.SHI.HightSet = MakeText(40, DataRD_copy(SetNo, 39), False)
                                    OCK.SHI.LowSet = MakeText(41, DataRD_copy(SetNo, 40), False)
                                    '正のみ
                                    If (SETTYPE(SetNo) And &H60) = &H40 Then
                                        OCK.SHI.HightSet_mul = MakeText(52, -DataRD_copy(SetNo, 51), False)
                                        OCK.SHI.LowSet_mul = MakeText(53, -DataRD_copy(SetNo, 52), False)
                                        '負のみ
                                    Else
                                        OCK.SHI.HightSet_mul = "-100.0"
                                        OCK.SHI.LowSet_mul = "0.0"
                                    End If
                                    ' At or above the negative lower end, the four points are
                                    ' listed in order. Below it, overlapping parts shrink to three
                                    ' points, and a positive lower end below both falls back to
                                    ' the plain positive range.
                                    If OCK.SHI.LowSet >= OCK.SHI.LowSet_mul Then
                                        HaniText = Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                                    Else
                                        If OCK.SHI.LowSet < OCK.SHI.LowSet_mul AndAlso OCK.SHI.LowSet >= OCK.SHI.HightSet_mul Then
                                            HaniText = Format(OCK.SHI.HightSet_mul, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                                        Else
                                            HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                                        End If
                                    End If
                                Else
                                    ' A nonzero field 49 merges the parts into one range: HightSet
                                    ' takes the larger of field 39 and the negated field 52, and
                                    ' LowSet below takes the smaller of field 40 and the negated
                                    ' field 51. Example: a field 40 of 100 and a field 51 of -900
                                    ' compare 100 against 900, so field 40 supplies LowSet.
                                    If Val(DataRD_copy(SetNo, 39)) > -Val(DataRD_copy(SetNo, 52)) Then
                                        OCK.SHI.HightSet = MakeText(40, DataRD_copy(SetNo, 39), False)
                                    Else
                                        OCK.SHI.HightSet = -MakeText(53, DataRD_copy(SetNo, 52), False)
                                    End If
                                    If Val(DataRD_copy(SetNo, 40)) > -Val(DataRD_copy(SetNo, 51)) Then
                                        OCK.SHI.LowSet = -MakeText(52, DataRD_copy(SetNo, 51), False)
                                    Else
                                        OCK.SHI.LowSet = MakeText(41, DataRD_copy(SetNo, 40), False)
                                    End If
                                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                                End If
                        End Select
                    Else
                        ' Without the dual option, a single range from fields 39 and 40 is shown;
                        ' for control type Ecst._OnOff this needs the same bit test as above, else
                        ' the fixed 0.0 to 100.0 applies.
                        Select Case OCK.PID
                            Case Ecst._OnOff
                                If (SETTYPE(SetNo) And &H18) = &H10 Then
                                    OCK.SHI.HightSet = MakeText(40, DataRD_copy(SetNo, 39), False)
                                    OCK.SHI.LowSet = MakeText(41, DataRD_copy(SetNo, 40), False)
                                    OCK.SHI.DigitSet = 1
                                    DigitFMT = wFMT(1)
                                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                    OCK.SHI.DigitSet = 1
                                    DigitFMT = wFMT(1)
                                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                End If
                            Case Else
                                OCK.SHI.HightSet = MakeText(40, DataRD_copy(SetNo, 39), False)
                                OCK.SHI.LowSet = MakeText(41, DataRD_copy(SetNo, 40), False)
                                OCK.SHI.DigitSet = 1
                                DigitFMT = wFMT(1)
                                HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                        End Select
                    End If
                    ' Every path of case 7 ends with one decimal, overriding the count chosen at
                    ' the top.
                    OCK.SHI.DigitSet = 1
                    DigitFMT = wFMT(1)
                Case 8    '2fH 1d
                    ' Bit &H40 of OPUSE widens the fixed range from 0–20 to 0–100, shown with one
                    ' decimal.
                    If OPUSE(SetNo) And &H40 Then
                        OCK.SHI.HightSet = 100
                        OCK.SHI.LowSet = 0
                    Else
                        OCK.SHI.HightSet = 20
                        OCK.SHI.LowSet = 0
                    End If
                    OCK.SHI.DigitSet = 1
                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                Case 9  'SPAN出力 00     [2].b4-b6  3bit 30
                    ' The sensor code sets the upper limit (50 or 100) and the stored decimal
                    ' count, while the text uses the DigitFMT chosen at the top; sensor codes
                    ' outside these lists set no upper limit here.
                    Select Case OCK.UDS.sensor
                        Case 0, 2, 3, 4, 5, 6, 8, 9, 10, 13, 14 '.tc,cday,mday,tday,fday,iday,cmon,mmon,year,cyear,myear
                            OCK.SHI.HightSet = 50
                            OCK.SHI.DigitSet = 0
                        Case 1, 7, 11, 12 '.tric,tmon,tcent,tmillion,          12LifeMonth for RUNTIME
                            OCK.SHI.HightSet = 50
                            OCK.SHI.DigitSet = 1
                        Case 15, 17, 18, 19, 20, 21, 23, 24, 25, 28, 29  '.minute,secod,msec,usec,min,sec.cminute 44LifeRULS(s),(ms) 60 LifeRULMin, LifeRULSec
                            OCK.SHI.HightSet = 100
                            OCK.SHI.DigitSet = 0
                        Case 16, 22, 26, 27 '.tenths,hundredths,tminute                  16:LifeRULMonth 46:LifeMMRPE_ALARM, LifeMMRPE_MAINT 47:LifeLPTCEL_ALARM, LifeLPTCEL_MAINT
                            OCK.SHI.HightSet = 100
                            OCK.SHI.DigitSet = 1
                    End Select
                    OCK.SHI.LowSet = 0
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 10 'ベースライン単位
                    ' Sensor codes above 29 get a fixed 0 to 1000 with one decimal; the others use
                    ' InputSpan of OCK.UDS as the upper limit.
                    If 29 < OCK.UDS.sensor Then
                        OCK.SHI.HightSet = 1000
                        OCK.SHI.DigitSet = 1
                        DigitFMT = wFMT(1)
                    Else
                        OCK.SHI.HightSet = OCK.UDS.InputSpan
                    End If
                    OCK.SHI.LowSet = 0
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 11 'フルスケール単位
                    ' Sensors 30 to 35 use the rated pair from OCK.UDS; for the others, the upper
                    ' limit comes from field 72 and the rated low is kept.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Case Else
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                            OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 72), False)
                    End Select
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 12 '単位変更
                    ' Counterpart of case 11: for sensors outside 30 to 35, the lower limit comes
                    ' from field 73 and the rated high is kept.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Case Else
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 73), False)
                    End Select
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 13 'AMM
                    Dim SpanHigh As Short
                    Dim SpanLow As Short
                    ' For sensor codes above 29, the limit is 20 percent of the span between
                    ' fields 72 and 73, truncated and then scaled: 1500 and 500 give 200, which
                    ' with one decimal becomes 20.
                    SpanHigh = DataRD_copy(SetNo, 72)
                    SpanLow = DataRD_copy(SetNo, 73)
                    If 29 < OCK.UDS.sensor Then
                        Dim FullspH As Single
                        FullspH = (Math.Abs(SpanHigh - SpanLow) * 20) / 100
                        OCK.SHI.HightSet = Fix(FullspH) / (10 ^ nDigatSet) '20210826
                    Else
                        Dim FullspH As Single
                        ' For other sensors, it is 20 percent of InputSpan, truncated: a span of
                        ' 37 gives 7.4 and then 7.
                        FullspH = OCK.UDS.InputSpan * 20 / 100
                        OCK.SHI.HightSet = Fix(FullspH)
                    End If
                    OCK.SHI.LowSet = 0
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 14 'UDS_LowCut
                    ' Sensors 30 to 35 get a symmetric limit that shrinks tenfold for each
                    ' decimal, so the digit count stays the same: 10000 with none, 1000 with one,
                    ' down to 10 with three. Other sensors use ±1000 with one decimal.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35 'FieldVue
                            Select Case nDigatSet
                                Case 0
                                    OCK.SHI.HightSet = 10000
                                    OCK.SHI.LowSet = -10000
                                    OCK.SHI.DigitSet = 0
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 1
                                    OCK.SHI.HightSet = 1000
                                    OCK.SHI.LowSet = -1000
                                    OCK.SHI.DigitSet = 1
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 2
                                    OCK.SHI.HightSet = 100
                                    OCK.SHI.LowSet = -100
                                    OCK.SHI.DigitSet = 2
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case Else
                                    OCK.SHI.HightSet = 10
                                    OCK.SHI.LowSet = -10
                                    OCK.SHI.DigitSet = 3
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            End Select
                        Case Else
                            OCK.SHI.HightSet = 1000
                            OCK.SHI.LowSet = -1000
                            OCK.SHI.DigitSet = 1
                            HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                    End Select
                Case 15 'UDS_HiCut
                    Select Case (OCK.UDS.sensor)
                        Case 30 To 35 'FieldVue
                            ' The lower limit is one unit in the last shown decimal (1, 0.1, 0.01,
                            ' 0.001), so zero is excluded; the upper limit follows the same
                            ' tenfold steps as case 14.
                            Select Case nDigatSet
                                Case 0
                                    OCK.SHI.HightSet = 10000
                                    OCK.SHI.LowSet = 1
                                    OCK.SHI.DigitSet = 0
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 1
                                    OCK.SHI.HightSet = 1000
                                    OCK.SHI.LowSet = 0.1
                                    OCK.SHI.DigitSet = 1
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 2
                                    OCK.SHI.HightSet = 100
                                    OCK.SHI.LowSet = 0.01
                                    OCK.SHI.DigitSet = 2
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case Else
                                    OCK.SHI.HightSet = 10
                                    OCK.SHI.LowSet = 0.001
                                    OCK.SHI.DigitSet = 3
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            End Select
                        Case Else
                            OCK.SHI.HightSet = 1000
                            OCK.SHI.LowSet = 0.1
                            OCK.SHI.DigitSet = 1
                            HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                    End Select

                Case 16 'K_Factor UDS_KFactor
                    ' Same tenfold pattern as case 14, with a symmetric limit of 2000 at no
                    ' decimals down to 2 at three.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35 'FieldVue
                            Select Case nDigatSet
                                Case 0
                                    OCK.SHI.HightSet = 2000
                                    OCK.SHI.LowSet = -2000
                                    OCK.SHI.DigitSet = 0
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 1
                                    OCK.SHI.HightSet = 200
                                    OCK.SHI.LowSet = -200
                                    OCK.SHI.DigitSet = 1
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 2
                                    OCK.SHI.HightSet = 20
                                    OCK.SHI.LowSet = -20
                                    OCK.SHI.DigitSet = 2
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case Else
                                    OCK.SHI.HightSet = 2
                                    OCK.SHI.LowSet = -2
                                    OCK.SHI.DigitSet = 3
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            End Select
                        Case Else
                            OCK.SHI.HightSet = 200
                            OCK.SHI.LowSet = -200
                            OCK.SHI.DigitSet = 1
                            HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.0")
                    End Select

                Case 17 'UDS_DAMP (Actuation Valueのみ)
                    ' Sensors 30 to 35 scale the upper limit with the decimals as before; the
                    ' eight listed codes get 0 to 1000 with one decimal, and all other codes get 0
                    ' to 10000 with none.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35 'FieldVue
                            OCK.SHI.LowSet = 0
                            Select Case nDigatSet
                                Case 0
                                    OCK.SHI.HightSet = 10000
                                    OCK.SHI.DigitSet = 0
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 1
                                    OCK.SHI.HightSet = 1000
                                    OCK.SHI.DigitSet = 1
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case 2
                                    OCK.SHI.HightSet = 100
                                    OCK.SHI.DigitSet = 2
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                                Case Else
                                    OCK.SHI.HightSet = 10
                                    OCK.SHI.DigitSet = 3
                                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            End Select
                        Case 1, 7, 11, 12, 16, 22, 26, 27
                            OCK.SHI.HightSet = 1000
                            OCK.SHI.LowSet = 0
                            OCK.SHI.DigitSet = 1
                            HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                        Case 2, 4, 5, 6, 8, 10, 13, 15, 17, 19, 20, 21, 23, 25, 28, 29
                            OCK.SHI.HightSet = 10000
                            OCK.SHI.LowSet = 0
                            OCK.SHI.DigitSet = 0
                            HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                        Case Else
                            OCK.SHI.HightSet = 10000
                            OCK.SHI.LowSet = 0
                            OCK.SHI.DigitSet = 0
                            HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                    End Select

                Case 19 'UDS_TotalCut
                    ' Sensors 30 to 35 set an upper limit of 1500, scaled down tenfold per
                    ' decimal; every other sensor gets 0 to 150 with the decimals chosen at the
                    ' top.
                    Select Case OCK.UDS.sensor
                        Case 30 To 35 'FieldVue
                            OCK.SHI.LowSet = 0
                            Select Case nDigatSet
                                Case 0
                                    OCK.SHI.HightSet = 1500
                                    OCK.SHI.DigitSet = 0
                                Case 1
                                    OCK.SHI.HightSet = 150
                                    OCK.SHI.DigitSet = 1
                                Case 2
                                    OCK.SHI.HightSet = 15
                                    OCK.SHI.DigitSet = 2
                                Case Else
                                    OCK.SHI.HightSet = 1.5
                                    OCK.SHI.DigitSet = 3
                            End Select
                        Case 1, 7, 11, 12, 16, 22, 26, 27'Display="00000.000"
                            OCK.SHI.HightSet = 150
                            OCK.SHI.LowSet = 0
                        Case 2, 4, 5, 6, 8, 10, 13, 15, 17, 19, 20, 21, 23, 25, 28, 29  'Display="0000.000"
                            OCK.SHI.HightSet = 150
                            OCK.SHI.LowSet = 0
                        Case Else
                            OCK.SHI.HightSet = 150
                            OCK.SHI.LowSet = 0
                    End Select
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)

                ' Field 90 chooses the source of the range: 2 uses field 92 up to 105 with one
                ' decimal; 3 uses field 92 up to the width between fields 72 and 73; any other
                ' value uses the rated limits of OCK.UDS.
                Case 20 'UDS_LOWCUT
                    '単位変更.
                    If DataRD_copy(SetNo, 90) = 2 Then 'X & Y
                        OCK.SHI.HightSet = 105
                        OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 92), False)
                        OCK.SHI.DigitSet = 1
                        DigitFMT = wFMT(1)
                    ElseIf DataRD_copy(SetNo, 90) = 3 Then
                        Dim RangeA, RangeB As Single
                        ' The upper limit is the absolute width of the two range fields: after
                        ' MakeText, 150 and -20 give 170 whichever order they are in.
                        RangeA = MakeText(DISNO.DISPLAY73, DataRD_copy(SetNo, 72), False)
                        RangeB = MakeText(DISNO.DISPLAY74, DataRD_copy(SetNo, 73), False)
                        OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 92), False)
                        If RangeB < RangeA Then
                            OCK.SHI.HightSet = RangeA - RangeB
                        Else
                            OCK.SHI.HightSet = RangeB - RangeA
                        End If
                    Else 'Yokogawa 2610 "SpanPoint"
                        ' Sensor codes above 29 take both rated limits; the others keep the rated
                        ' high and take the lower limit from field 92.
                        If (29 < OCK.UDS.sensor) Then
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Else
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 92), False)
                        End If
                    End If

                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)

                ' Mirror of case 20 with field 91 as the upper limit: mode 2 starts at -5, mode 3
                ' starts at the negated width (for 150 and -20, at -170), and other modes use the
                ' rated low.
                Case 21 'UDS_HiCut
                    '単位変更.
                    If DataRD_copy(SetNo, 90) = 2 Then 'X & Y
                        OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 91), False)
                        OCK.SHI.LowSet = -5
                        OCK.SHI.DigitSet = 1
                        DigitFMT = wFMT(1)
                    ElseIf DataRD_copy(SetNo, 90) = 3 Then
                        Dim RangeA, RangeB As Single
                        RangeA = MakeText(DISNO.DISPLAY73, DataRD_copy(SetNo, 72), False)
                        RangeB = MakeText(DISNO.DISPLAY74, DataRD_copy(SetNo, 73), False)
                        OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 91), False)
                        If RangeB < RangeA Then
                            OCK.SHI.LowSet = -(RangeA - RangeB)
                        Else
                            OCK.SHI.LowSet = -(RangeB - RangeA)
                        End If

                    Else 'Yokogawa 2610 "SpanPoint"
                        If (29 < OCK.UDS.sensor) Then
                            OCK.SHI.HightSet = OCK.UDS.RatedHeight
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        Else
                            OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 91), False)
                            OCK.SHI.LowSet = OCK.UDS.RatedLow
                        End If
                    End If

                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)

                Case 22 'KeihouCheck
                    ' As in case 1, the text comes from KeihouHaniChk, here with selector 85.
                    HaniText = KeihouHaniChk(85, nDigatSet, DigitFMT)

                Case 23 'UDS_HiCut
                    Select Case OCK.PID
                        Case Ecst._OnOff
                            ' Dividing the masked bits by 2 ^ 3 moves bits 3 and 4 down, so the
                            ' test is true when they equal 2, that is &H10; the raw fields 39 and
                            ' 40 are used without MakeText.
                            If (SETTYPENew(SetNo) And &H18) / 2 ^ 3 = 2 Then
                                OCK.SHI.HightSet = DataRD_copy(SetNo, 39)
                                OCK.SHI.LowSet = DataRD_copy(SetNo, 40)
                                HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                            Else
                                OCK.SHI.HightSet = "100.0"
                                OCK.SHI.LowSet = "0.0"
                                HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                            End If
                        Case Else
                            OCK.SHI.HightSet = DataRD_copy(SetNo, 39)
                            OCK.SHI.LowSet = DataRD_copy(SetNo, 40)
                            HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                    End Select

                Case 24 'UDS_LOWCUT
                    Select Case OCK.PID
                        Case Ecst._OnOff
                            ' Same test on bits 5 and 6 (&H60 divided by 2 ^ 5 equal to 2, that is
                            ' &H40), reading the raw fields 51 and 52.
                            If (SETTYPENew(SetNo) And &H60) / 2 ^ 5 = 2 Then
                                OCK.SHI.HightSet = DataRD_copy(SetNo, 51)
                                OCK.SHI.LowSet = DataRD_copy(SetNo, 52)
                                HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                            Else
                                OCK.SHI.HightSet = "100.0"
                                OCK.SHI.LowSet = "0.0"
                                HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                            End If

                        Case Else
                            ' A nonzero field 49 uses fields 51 and 52 with the stored decimals.
                            ' Zero falls back to the same bit test as control type Ecst._OnOff.
                            If DataRD_copy(SetNo, 49) <> 0 Then
                                OCK.SHI.HightSet = DataRD_copy(SetNo, 51)
                                OCK.SHI.LowSet = DataRD_copy(SetNo, 52)
                                HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                            Else
                                If (SETTYPENew(SetNo) And &H60) / 2 ^ 5 = 2 Then
                                    OCK.SHI.HightSet = DataRD_copy(SetNo, 51)
                                    OCK.SHI.LowSet = DataRD_copy(SetNo, 52)
                                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                Else
                                    OCK.SHI.HightSet = "100.0"
                                    OCK.SHI.LowSet = "0.0"
                                    HaniText = Format(OCK.SHI.LowSet, "0.0") & " " & My.Resources.msg062 & " " & Format(OCK.SHI.HightSet, "0.0")
                                End If
                            End If
                    End Select

                Case 25
                    ' The upper limit is the rated high; the lower limit comes from field 79
                    ' through MakeText.
                    OCK.SHI.HightSet = OCK.UDS.RatedHeight
                    OCK.SHI.LowSet = MakeText(nCom, DataRD_copy(SetNo, 79), False) 'Same BaseLine Parameter for Non FieldVue
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)

                Case 26
                    ' Counterpart of case 25: the upper limit comes from field 78 and the rated
                    ' low is kept.
                    OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 78), False) 'Same BaseLine Parameter for Non FieldVue
                    OCK.SHI.LowSet = OCK.UDS.RatedLow
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                Case 27 'AMM2
                    If (29 < OCK.UDS.sensor) Then
                        ' For sensor codes above 29, the symmetric limit is field 33 divided by
                        ' 10, shown with two decimals and clamped to ±100: a field of 1234 gives
                        ' 123.4, which is cut to 100 and -100.
                        OCK.SHI.HightSet = Format(CSng(DataRD_copy(SetNo, 33)) / 10 ^ 1, "0.00")
                        OCK.SHI.LowSet = Format(CSng(-DataRD_copy(SetNo, 33)) / 10 ^ 1, "0.00")
                        OCK.SHI.DigitSet = 2 '20210901小数点第二位設定
                        If OCK.SHI.HightSet > 100 Then OCK.SHI.HightSet = 100
                        If OCK.SHI.LowSet < -100 Then OCK.SHI.LowSet = -100
                        HaniText = Format(OCK.SHI.LowSet, "0.00") & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, "0.00")
                    Else
                        ' Other sensors pass field 33 and its negation through MakeText and keep
                        ' the decimal count from the top.
                        OCK.SHI.HightSet = MakeText(nCom, DataRD_copy(SetNo, 33), False)
                        OCK.SHI.LowSet = MakeText(nCom, -DataRD_copy(SetNo, 33), False)
                        OCK.SHI.DigitSet = nDigatSet '20210826
                        HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
                    End If

                Case 29 'UDS_TotalCut
                    ' Same rules as case 10: a fixed 0 to 1000 with one decimal for codes above
                    ' 29, otherwise 0 to InputSpan.
                    If (29 < OCK.UDS.sensor) Then
                        OCK.SHI.HightSet = 1000
                        OCK.SHI.DigitSet = 1
                        DigitFMT = wFMT(1)
                    Else
                        OCK.SHI.HightSet = OCK.UDS.InputSpan
                    End If
                    OCK.SHI.LowSet = 0
                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)

                Case 30 'AMM
                    Dim SpanHigh As Short
                    Dim SpanLow As Short
                    ' Symmetric form of case 13: the same truncated 20 percent figure becomes both
                    ' +HightSet and -LowSet, so 1500 and 500 with one decimal give -20 to 20.
                    SpanHigh = DataRD_copy(SetNo, 72)
                    SpanLow = DataRD_copy(SetNo, 73)

                    If 29 < OCK.UDS.sensor Then
                        Dim FullspH As Single
                        FullspH = (Math.Abs(SpanHigh - SpanLow) * 20) / 100
                        OCK.SHI.HightSet = Fix(FullspH) / (10 ^ nDigatSet) '20210826
                        OCK.SHI.LowSet = -Fix(FullspH) / (10 ^ nDigatSet) '20210826
                    Else
                        Dim FullspH As Single
                        FullspH = OCK.UDS.InputSpan * 20 / 100
                        OCK.SHI.HightSet = Fix(FullspH)
                        OCK.SHI.LowSet = -Fix(FullspH)
                    End If

                    HaniText = Format(OCK.SHI.LowSet, DigitFMT) & " " & My.Resources.msg038 & " " & Format(OCK.SHI.HightSet, DigitFMT)
            End Select
        End If
        ' The text is returned, while the limits stay in OCK.SHI for the caller.
        Return HaniText
    End Function

End Module
