' Computes a limit-switch setting range from sensor rating data, stores it in OCK.SHI and returns
' it as text, and provides a right shift done on binary digit strings. KeihouHaniChk takes the
' rating from DataRD for sensor types 30 to 35, otherwise from OCK.UDS, then picks the range by
' the switch type read at index nCom-1. RollRight converts through DecToBin and BinToDec.
Partial Module Header

	''' <summary>
	''' 計量範囲のチェック
	''' </summary>
	''' <param name="nCom">受信電文№</param>
	''' <param name="iTen">小数点以下</param>
	''' <param name="strTen">書式文字</param>
	''' <returns>計量範囲文字列</returns>
	Public Function KeihouHaniChk(ByVal nCom As Short, ByVal iTen As Short, ByVal strTen As String) As String

		Dim nType As Short
		Dim nSensor As Short
		Dim rngLow As Single
		Dim rngHight As Single
		Dim rngW As Single
		Dim setLow As Single
		Dim setHight As Single

		'センサータイプ
        nSensor = OCK.UDS.sensor
		'小数点位置
        iTen = OCK.UDS.Point

		'変換タイプのため、計量定格、定格下限をセット位置から取得する
		If nSensor > 29 AndAlso nSensor < 36 Then 'Lvdt
            ' Orders the two stored ratings so that rngHight holds the larger one.
            If Val(DataRD(SetNo, 72)) >= Val(DataRD(SetNo, 73)) Then
                rngHight = CSng(MakeText(DISNO.DISPLAY73, CShort(DataRD(SetNo, 72)), False)) '計量定格+
                rngLow = CSng(MakeText(DISNO.DISPLAY74, CShort(DataRD(SetNo, 73)), False)) '計量定格-
            Else
                rngHight = CSng(MakeText(DISNO.DISPLAY74, CShort(DataRD(SetNo, 73)), False)) '計量定格-
                rngLow = CSng(MakeText(DISNO.DISPLAY73, CShort(DataRD(SetNo, 72)), False)) '計量定格+
            End If
            rngW = rngHight - rngLow
        Else
            rngHight = OCK.UDS.RatedHeight '定格+
            rngLow = OCK.UDS.RatedLow '定格-
            rngW = rngHight - rngLow
        End If

		'リミットスイッチタイプ
        nType = CShort(DataRD(SetNo, CShort((nCom - 1))))
		' Example: high 10 and low -5 give a width of 15, so type 1 yields -15 to 15, type 3
		' yields 0 to 15 and type 7 yields -5 to 10. Type 0 or an unlisted type leaves both limits
		' at 0.
		Select Case nType
			Case 0 '通常のスイッチ
			Case 1, 2, 9, 10
				' Rounding uses OCK.UDS.Point, because the iTen argument is overwritten before
				' this point.
				setLow = CSng(Math.Round(CDbl(-rngW), iTen))
				setHight = CSng(Math.Round(CDbl(rngW), iTen))
			Case 3, 4, 5, 6, 11, 12
				setLow = CSng(0)
				setHight = CSng(Math.Round(CDbl(rngW), iTen))
			Case 7, 8
				setLow = CSng(Math.Round(CDbl(rngLow), iTen))
				setHight = CSng(Math.Round(CDbl(rngHight), iTen))
		End Select

		OCK.SHI.LowSet = setLow
		OCK.SHI.HightSet = setHight

		Return Format(setLow, strTen) & " " & My.Resources.msg038 & " " & Format(setHight, strTen)


	End Function

	''' <summary>
	''' Ｎビットシフト
	''' </summary>
	''' <param name="Value">シフトさせる２進数</param>
	''' <param name="n">シフト量</param>
    Public Function RollRight(ByVal Value As Long, ByVal n As Byte) As Long
        Dim strBin As String
        Dim sPlace As Long

        strBin = DecToBin(Value)
        ' Dropping the n rightmost digits shifts right by n, so 13 ("1101") with n=1 gives "110",
        ' which is 6. If n reaches the digit count, the result stays 0.
        If n < Len(strBin) Then
            strBin = Left(strBin, Len(strBin) - n)
            sPlace = BinToDec(strBin)
        End If
        RollRight = sPlace
    End Function


	Function DecToBin(ByVal Value As Long) As String
		Dim I As Integer
		Dim Ret As String

		Ret = StrDup(32, "0")
		Do
			If (Value And (2 ^ I)) Then
				Mid(Ret, 32 - I, 1) = "1"
				Value = Value Xor (2 ^ I)
			End If
			I = I + 1
		Loop Until Value = 0
		' Keeps only the digits reached, with no leading zeros. A Value of 0 still passes once and
		' gives "0".
		DecToBin = Mid(Ret, 33 - I)
	End Function

	Function BinToDec(ByVal Value As String) As Long
		Dim I As Integer
		Dim Ret As Long

		' Any character other than 0 or 1 raises error 5.
		For I = Len(Value) To 1 Step -1
			Select Case Asc(Mid(Value, I, 1))
				Case 48 '0のとき
				Case 49 '1のとき
					Ret = Ret + (2 ^ (Len(Value) - I))
				Case Else
					Err.Raise(5)
			End Select
		Next
		BinToDec = Ret
	End Function

End Module
