' Loads serial-port and protocol settings from the application's registry section into PortPr, and
' polls one unit's status block over BCSPort. Each setting is kept only if it matches a fixed list
' of accepted strings; anything else becomes a fixed default. Monitor_RO depends on this data,
' because it falls back to PortPr.TimeOut when the port's own timeout is short. On a good reply it
' stores 18 hex values per unit in shared arrays. On an exception it updates the shared status
' flags instead.
Imports VB = Microsoft.VisualBasic
Imports System
Imports Microsoft.Win32
Imports System.Threading
Imports DorreZo
Partial Public Class Comcheck
    Public Sub getcomproperty()

        Dim strData As String
        Dim retryData As Short

        'Protocol En/De かな区別
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Protocol", "1")
        ' "1" is not a listed case, so the stored default "1" ends up as Protocol 0, the same as
        ' any unknown value.
        Select Case strData
            Case "0"
                PortPr.Protocol = 0
            Case "2"
                PortPr.Protocol = 2
            Case "3"
                PortPr.Protocol = 3
            Case Else
                PortPr.Protocol = 0
        End Select
        'Instrument number
        Select Case PortPr.Protocol
            ' Under protocol 0 the number is used as stored, and 0 is allowed; Val of non-numeric
            ' text also gives 0.
            Case 0
                PortPr.SendAdr = Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Instrument number", "0"))
            Case Else
                ' Every other protocol forbids address 0; for example, a stored "0" under protocol
                ' 2 yields SendAdr 1.
                If Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Instrument number", "1")) = 0 Then
                    PortPr.SendAdr = 1
                Else
                    PortPr.SendAdr = Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Instrument number", "1"))
                End If
        End Select

        'Port
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Port", "COM1")
        ' Only COM1 through COM8 are accepted, so a stored "COM9" falls back to COM1.
        Select Case strData
            Case "COM1"
                PortPr.Port = "COM1"
            Case "COM2"
                PortPr.Port = "COM2"
            Case "COM3"
                PortPr.Port = "COM3"
            Case "COM4"
                PortPr.Port = "COM4"
            Case "COM5"
                PortPr.Port = "COM5"
            Case "COM6"
                PortPr.Port = "COM6"
            Case "COM7"
                PortPr.Port = "COM7"
            Case "COM8"
                PortPr.Port = "COM8"
            Case Else
                PortPr.Port = "COM1"
        End Select
        'Speed
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Speed", "9600")
        ' The speed is kept as text, and only three rates pass.
        Select Case strData
            Case "9600"
                PortPr.Speed = "9600"
            Case "19200"
                PortPr.Speed = "19200"
            Case "38400"
                PortPr.Speed = "38400"
            Case Else
                PortPr.Speed = "9600"
        End Select
        'DataBit
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Databit", "7")
        Select Case strData
            Case "7"
                PortPr.Databit = 7
            Case "8"
                PortPr.Databit = 8
            Case Else
                PortPr.Databit = 7
        End Select

        'Parity
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Parity", "2")
        Select Case strData
            Case "0"
                PortPr.Parity = 0
            Case "1"
                PortPr.Parity = 1
            Case "2"
                PortPr.Parity = 2
            Case Else
                PortPr.Parity = 2
        End Select

        'Stopbit
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Stopbit", "1")
        Select Case strData
            Case "1"
                PortPr.Stopbit = 1
            Case "2"
                PortPr.Stopbit = 2
            Case Else
                PortPr.Stopbit = 1
        End Select
        'TimeOut
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Timeout", "800")
        ' Only the listed steps are accepted; for example, "1600" is not listed and gives 800.
        Select Case strData
            Case "100"
                PortPr.TimeOut = 100
            Case "200"
                PortPr.TimeOut = 200
            Case "300"
                PortPr.TimeOut = 300
            Case "400"
                PortPr.TimeOut = 400
            Case "500"
                PortPr.TimeOut = 500
            Case "600"
                PortPr.TimeOut = 600
            Case "700"
                PortPr.TimeOut = 700
            Case "800"
                PortPr.TimeOut = 800
            Case "900"
                PortPr.TimeOut = 900
            Case "1000"
                PortPr.TimeOut = 1000
            Case "1100"
                PortPr.TimeOut = 1100
            Case "1200"
                PortPr.TimeOut = 1200
            Case "1300"
                PortPr.TimeOut = 1300
            Case "1400"
                PortPr.TimeOut = 1400
            Case "1500"
                PortPr.TimeOut = 1500
            Case "2000"
                PortPr.TimeOut = 2000
            Case "3000"
                PortPr.TimeOut = 3000
            Case "4000"
                PortPr.TimeOut = 4000
            Case Else
                PortPr.TimeOut = 800
        End Select

        'Send Wait
        strData = GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Send", "0")
        ' The send wait is limited to 0–100 in steps of 10, plus 200 and 300; any other value
        ' gives 0.
        Select Case strData
            Case "0"
                PortPr.Sendwait = 0
            Case "10"
                PortPr.Sendwait = 10
            Case "20"
                PortPr.Sendwait = 20
            Case "30"
                PortPr.Sendwait = 30
            Case "40"
                PortPr.Sendwait = 40
            Case "50"
                PortPr.Sendwait = 50
            Case "60"
                PortPr.Sendwait = 60
            Case "70"
                PortPr.Sendwait = 70
            Case "80"
                PortPr.Sendwait = 80
            Case "90"
                PortPr.Sendwait = 90
            Case "100"
                PortPr.Sendwait = 100
            Case "200"
                PortPr.Sendwait = 200
            Case "300"
                PortPr.Sendwait = 300
            Case Else
                PortPr.Sendwait = 0
        End Select

        'Retry
        retryData = Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "Retry", "3"))
        ' One is subtracted, negatives are clamped to 0, and 1 is added back, so only stored
        ' values 2–11 survive. For example, "5" becomes 4, then Retry 5. Stored "1", "0" and "12"
        ' all give 3.
        retryData = retryData - 1
        If retryData < 0 Then retryData = 0
        If 1 <= retryData And retryData < 11 Then
            PortPr.Retry = retryData + 1
        Else
            PortPr.Retry = 3
        End If

        'Kidou
        Kidou = Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "NewKidou", "0"))

        ' Val gives 0 for a stored 0 or for non-numeric text, and the next line turns that into 1.
        PortPr.MaxNo = Val(GetSetting("SHINKO LORBEVIO", "SWM-BCx201M", "MaxNo", "1"))
        If PortPr.MaxNo = 0 Then PortPr.MaxNo = 1

    End Sub
    ''' <summary>
    ''' Sends one status-read request to unit i and spreads the reply into the shared DataRD/DataKB
    ''' tables. Both buffers are cleared first, so GetNData reads only this reply.
    ''' </summary>
    Public Sub Monitor_RO(ByVal i As Short)
        Try

            BCSPort.RecvBufClear()                      '受信バッファクリア
            BCSPort.SendBufClear()

            BCSPort.EventsCheck = False

            ' The address is Chr(32 + unit), so unit 1 gives Chr(33) and unit 2 gives Chr(34).
            OCK.Sdt.strAdr = Chr(32 + i)
            ' Com_Koumoku holds the item code sent with the request.
            Com_Koumoku = Com_Kmk(120)
            ' The port timeout is replaced, not raised. For example, a port at 500 with
            ' PortPr.TimeOut 1000 gets 1000, but with PortPr.TimeOut 300 it drops to 300. A port
            ' at 800 or more is left as it is.
            If BCSPort.TimeOut < 800 Then
                BCSPort.TimeOut = PortPr.TimeOut
            End If
            ' The two protocol families send the same request and differ only in the command text
            ' ("$" or "03"). For any other protocol nothing is sent, and the checks below run on
            ' whatever OCK.strRecv already holds.
            Select Case BCSPort.SelectProtocol
                Case ProtStat._Proly1
                    ' The last two arguments are zero-padded hex: 18 becomes "0012" and 36 becomes
                    ' "24". The count 18 matches the 18 fields read in the loop below.
                    OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "$", Com_Koumoku, "", OCK.Sdt.Retry,
                                              VB.Right("0000" & VB.Hex(18), 4),
                                               VB.Right("00" & VB.Hex(36), 2))
                Case ProtStat._DTComOLD, ProtStat._DTCom
                    OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "03", Com_Koumoku, "", OCK.Sdt.Retry,
                                              VB.Right("0000" & VB.Hex(18), 4),
                                               VB.Right("00" & VB.Hex(36), 2))
            End Select
            OCK.GetOK = ComErrMk(OCK.strRecv)

            ' When MainDisp.comTimerFlag is set, the method returns before storing anything, even
            ' after a good reply.
            If MainDisp.comTimerFlag Then
                Exit Sub
            End If
            If OCK.GetOK = Ecst._OK Then
                ' Fields are read 1-based (jj + 1) and parsed as hex through the "&H" prefix, so
                ' "1A" becomes 26. Each value lands in the block arrays, and selected ones are
                ' copied on: 0–5 go to columns 119–124, 7–10 to 125–128, and 12–17 to 129–134.
                ' Fields 6 and 11 stay only in the block arrays. For example, jj = 8 lands in
                ' column 126.
                For jj As Integer = 0 To 17
                    DataRD_block_ComRD(i, jj) = Val("&H" & BCSPort.GetNData(, jj + 1))
                    DataKB_block_ComRD(i, jj) = False
                    Select Case jj
                        Case 0, 1, 2, 3, 4, 5                   'Mode Status
                            DataRD(i, jj + 119) = DataRD_block_ComRD(i, jj)
                            DataKB(i, jj + 119) = DataKB_block_ComRD(i, jj)
                        Case 7, 8, 9, 10                        'Pattern/Segment Status,Step/Segment Status,Time Status
                            DataRD(i, jj + (125 - 7)) = DataRD_block_ComRD(i, jj)
                            DataKB(i, jj + (125 - 7)) = DataKB_block_ComRD(i, jj)
                        Case 12, 13, 14, 15, 16, 17
                            DataRD(i, jj + (129 - 12)) = DataRD_block_ComRD(i, jj)
                            DataKB(i, jj + (129 - 12)) = DataKB_block_ComRD(i, jj)
                            ' Fields 13, 14 and 15 (columns 130–132) are also copied into the
                            ' per-unit STATUS, STATUS2 and Err_STATUS.
                            Select Case jj
                                Case 13
                                    STATUS(i) = DataRD(i, jj + (129 - 12))
                                Case 14
                                    STATUS2(i) = DataRD(i, jj + (129 - 12))
                                Case 15
                                    Err_STATUS(i) = DataRD(i, jj + (129 - 12))
                            End Select
                    End Select

                Next jj


            End If

        Catch ex As Exception
            ' For these two error numbers the failure is treated as a send/receive error only. The
            ' send bit is cleared, the error bits are set, and the unit's online state is left
            ' alone.
            If Err.Number = 8018 OrElse
                Err.Number = 8021 Then
                Beep()
                ComStat = ComStat And (Not ComSt._Send)
                ComStat = ComStat Or ComSt._SendRcvErr
                MonStat2 = MonStat2 Or MnSt2._MonitorComErr
                Exit Sub
            Else
                ' Any other exception marks the unit as offline and in need of download, drops the
                ' Ok/KeyOk bits, resets KmkSet, and returns the state machine to DOCHECK.
                onlining_error(i) = True
                kihenkoukmk_readflg = False ' kiheni tusin ga erraーになったらﾌﾗｸﾞを下げる
                download_flag(i) = True
                If (OckStat And OcSt._KeyOk) <> 0 Then OckStat = OckStat And Not (OcSt._KeyOk)
                If (OckStat And OcSt._Ok) <> 0 Then OckStat = OckStat And Not (OcSt._Ok)
                KmkSet = 0


                CommState = CState.DOCHECK
                shinkocheck = 0
                ComStat = ComStat And (Not ComSt._Cut)
                Exit Sub
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Members run 0–8, then _Alm1RD restarts numbering at 11, so 9 and 10 are unused and _henkanki
    ''' is 20.
    ''' </summary>
    Enum KmkR
        _AllRD
        _CH1RD
        _CH2RD
        _OnlineRD
        _InputRD
        _UpSclRD
        _DnSclRD
        _PIDRD
        _TransRD
        _Alm1RD = 11
        _Alm2RD
        _Alm3RD
        _Alm4RD
        _Alm5RD
        _OutHRD
        _OutLRD
        _AutoMan
        _OneKmk
        _henkanki
    End Enum
    Public Delegate Sub AllRdPrgEventHandler(ByVal i As Short, ByVal cProgress As Short)
    Public Delegate Sub cStatusEventHandler(ByVal cProtocol As String,
                          ByVal cPort As String,
                          ByVal cSpeed As String,
                          ByVal cDatabit As String,
                          ByVal cParity As String,
                          ByVal cStopbit As String,
                          ByVal cAdr As String)
End Class
