' Searches the serial ports for a device that answers, and then reads two option values per unit.
' The search is a full sweep of line settings and addresses, a single try of fixed default
' settings at address 0, or a step through addresses on the current port. Each search sets
' BCSPort's port name and line settings, opens it, fills the request fields of OCK.Sdt and sends
' through SendDT; ComErrMk must then return Ecst._OK for the reply to count. Many closes are
' guarded by ComportChk1, so a port is closed only when the system still lists its name. Progress
' is shared through ComStat bits: 8192 is set when ports exist, and bits 1 and 2 are cleared as a
' search ends; ComChk_C5 also polls bit 64 of MonStat after DoEvents so it can end early.
Imports System.IO.Ports
Imports System.Runtime.InteropServices

Imports RalroBex.Var_declare
Imports RalroBex.Header

Partial Public Class Comcheck

    ''' <summary>
    ''' Raised by ComChk_C5 once per address tried, carrying the RECEIVE text, port name, baud rate,
    ''' data bits, parity text, stop bits and two-digit address, so handlers receive the settings
    ''' under test.
    ''' </summary>
    Public Event cStatus As cStatusEventHandler

    ''-------------------------------------------------------------------------------
    ''　機能：通信チェック処理（コミュニケーションプロトコル5)
    ''　引数：p_ComNo = 通信チェックを行うポート(ポートの番号chk_com～)
    ''　戻値：bool(True)、エラー(False)
    ''　機能説明：通信チェックを行う（RS422COMMによる内部関数）
    ''　備考：
    ''-------------------------------------------------------------------------------
    Public Function ComChk_C5() As Boolean

        ' Sweeps every listed port through speeds, data formats, stop bits and addresses until a
        ' reply passes ComErrMk, then stores that address in PortPr.SendAdr and returns True. It
        ' returns False when no port is listed, when bit 64 of MonStat is seen, when a send fails,
        ' or when every combination was tried without an accepted reply. The counters i, j, k, l
        ' and n pick port, speed, format, stop bit and address, and m holds the protocol that
        ' selects how the address is encoded.
        Dim i As Short, j As Short, k As Short, l As Short, m As Short, n As Short
        Dim AdrStart As Short, AdrEnd As Short
        Dim RtnChk As Boolean
        Dim SendChar As String
        Dim strParityNbit As String
        Dim RECEIVE As String = ""
        Dim portNames As String()

        ' The timeout comes from the saved settings, while the send wait stays 0 during the sweep;
        ' both are copied back from PortPr only when a device answers.
        BCSPort.TimeOut = PortPr.TimeOut
        BCSPort.Sendwait = 0
        BCSPort.ComMsgCheck = True          ' 通信時の応答自動設定：ON
        '=== 2013.09.11 追加 ===
        RtnChk = False
        ' The wait cursor is reset at RETURN_STEP, which every GoTo and the normal end of the
        ' loops pass through.
        Application.UseWaitCursor = True
        ' This name is only a starting value; the port loop replaces it with each listed name
        ' before opening.
        BCSPort.Port = "COM1"
        ' m is 0 here, so Case 0 of the address encoding below is the branch taken.
        m = 0
        '2013.11.06
        RECEIVE = "Contoso"
        '=====
        BCSPort.SelectProtocol = m '2013.10.01
        ' Addresses 0 to 94 give 95 tries; with protocol 0 they map to characters Chr(32) to
        ' Chr(126), a space through a tilde.
        AdrStart = 0
        AdrEnd = 94

        '=================================================
        'コミュニケーション5の場合
        OCK.Sdt.strSub = " "
        ' A blank subcommand and read command with empty counts form the short protocol-0 query
        ' sent to each address.
        OCK.Sdt.strCommand.Read = " "
        OCK.Sdt.strDatanum = ""
        OCK.Sdt.strBytenum = ""
        '.........................................................
        '2015.07.21 シリアルポートが無いときはエラー
        portNames = System.IO.Ports.SerialPort.GetPortNames()

        ' With no ports listed, bit 8192 of ComStat is cleared and the method returns False at
        ' once through RETURN_STEP.
        If portNames.Length > 0 Then

            ComStat = ComStat Or 8192     '2015.07.21

        Else

            ComStat = ComStat And Not 8192     ' 通信エラー
            GoTo RETURN_STEP                            '2015.07.21 Add
        End If

        '...........................................................
        ' This scan tries every port returned by GetPortNames, and each port tries 3 speeds × 6
        ' data formats × 2 stop bits × 95 addresses, which is up to 3420 sends per port. The first
        ' reply that passes ComErrMk ends the whole search.
        For i = 0 To portNames.Length - 1
            ' Before switching ports, the previous port is closed, but only if the system still
            ' lists its name.
            If Comchk.ComportChk1() Then
                Call BCSPort.PortClose()
            End If

            BCSPort.Port = portNames(i)     '2015.07.21 Edit

            ''============================================================================
            If BCSPort.PortOpen = True Then
                ''====================================================================
                '   Bpsの設定
                ''====================================================================
                For j = 0 To 2
                    ' j chooses the speed: 0, 1 and 2 give 9600, 19200 and 38400 bps.
                    If j = 0 Then
                        BCSPort.BaudRate = "9600"
                    ElseIf j = 1 Then
                        BCSPort.BaudRate = "19200"
                    ElseIf j = 2 Then
                        BCSPort.BaudRate = "38400"
                    End If
                    ''====================================================================
                    '   BIT長、PARITY、STOP BITの設定
                    ''====================================================================
                    For k = 0 To 5
                        'プロトコル3の場合は7ビットを除く
                        If m = 3 Then
                            ' With protocol 3 the 7-bit formats (k = 0, 1, 2) are skipped.
                            ' NEXT_FORMAT sits just before Next k, so the jump only moves on to the
                            ' next format.
                            If k = 0 Or k = 1 Or k = 2 Then
                                GoTo NEXT_FORMAT
                            End If
                        End If
                        ' k walks six formats: k 0 to 2 are 7 data bits with Even, Odd and None
                        ' parity, and k 3 to 5 are 8 data bits with the same three parities.
                        If k = 0 Then
                            BCSPort.DataBit = "7"
                            BCSPort.Parity = Parity.Even
                        ElseIf k = 1 Then
                            BCSPort.DataBit = "7"
                            BCSPort.Parity = Parity.Odd
                        ElseIf k = 2 Then
                            BCSPort.DataBit = "7"
                            BCSPort.Parity = Parity.None
                        ElseIf k = 3 Then
                            BCSPort.DataBit = "8"
                            BCSPort.Parity = Parity.Even
                        ElseIf k = 4 Then
                            BCSPort.DataBit = "8"
                            BCSPort.Parity = Parity.Odd
                        ElseIf k = 5 Then
                            BCSPort.DataBit = "8"
                            BCSPort.Parity = Parity.None
                        End If
                        ''====================================================================
                        '   Stop Bitの設定
                        ''====================================================================
                        For l = 0 To 1
                            ' l 0 gives one stop bit and l 1 gives two, so each format is tried
                            ' with both.
                            If l = 0 Then
                                BCSPort.StopBit = "1"
                            ElseIf l = 1 Then
                                BCSPort.StopBit = "2"
                            End If
                            ' PortOpen is called after each change of speed, format and stop bit,
                            ' and the result of the following call decides whether the address
                            ' loop runs.
                            Call BCSPort.PortOpen()


                            ''====================================================================
                            '   順番アドレスのユニットを探し出す
                            ''====================================================================
                            If BCSPort.PortOpen() Then
                                ' For one setting, each address is tried in turn; for the third
                                ' try (n = 2), protocol 0 sends Chr(34) and the status event shows
                                ' address "02".
                                For n = AdrStart To AdrEnd
                                    ' DoEvents lets the window process input during the long
                                    ' sweep, which is how bit 64 of MonStat can become set between
                                    ' sends.
                                    System.Windows.Forms.Application.DoEvents()
                                    '中断ボタンを押されたときの動作
                                    If (MonStat And 64) Then
                                        RtnChk = False
                                        If Comchk.ComportChk1() Then
                                            Call BCSPort.PortClose()           'COMポートのクローズ
                                            ComStat = ComStat And Not 1        ' 通信中
                                        End If
                                        Application.UseWaitCursor = False
                                        GoTo RETURN_STEP
                                    End If
                                    ' SendChar keeps "0" for any protocol other than 0, 2 and 3.
                                    SendChar = "0"
                                    Select Case m
                                        Case 0  'プロトコル0
                                            SendChar = Chr(32 + n)
                                        Case 2, 3  'プロトコル2,3
                                            ' For protocols 2 and 3 the address is two upper-case
                                            ' hex digits: n = 10 gives "00A" and then "0A", and n
                                            ' = 94 gives "5E".
                                            SendChar = Microsoft.VisualBasic.Right("00" & Hex(n), 2)
                                    End Select

                                    ' Maps the Parity value to the text used in the status event;
                                    ' any value other than Even or Odd is shown as NONE.
                                    strParityNbit = IIf(BCSPort.Parity = Parity.Even, "EVEN", IIf(BCSPort.Parity = Parity.Odd, "ODD", "NONE"))
                                    RaiseEvent cStatus(RECEIVE, BCSPort.Port, BCSPort.BaudRate, BCSPort.DataBit, strParityNbit, _
                                                       BCSPort.StopBit, Format(n, "00"))

                                    Try
                                        ' In demo mode nothing is sent and strRecv keeps its
                                        ' earlier value, which ComErrMk still checks below.
                                        If Demo_Flg = False Then
                                            ' Only the address, the blank subcommand and read
                                            ' command, item "0000" and the data count are filled;
                                            ' the byte-count argument is passed empty.
                                            OCK.Sdt.strRecv = Comchk.SendDT(SendChar, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, "0000", "", 1, OCK.Sdt.strDatanum, "")

                                        End If

                                    Catch ex As Exception
                                        ' Err reflects the caught exception. Numbers 8018 and 8021
                                        ' give two beeps and are then handled by the port's
                                        ' position in the list; any other number clears ComStat
                                        ' bit 1, closes the port and ends with False.
                                        If Err.Number = 8018 Or Err.Number = 8021 Then
                                            Call Beep()
                                            Call Beep()
                                            ' Only errors 8018 and 8021 go on. If the failing port
                                            ' is the last one listed, the search ends with False.
                                            ' Otherwise the search goes on with the next port.
                                            If i = portNames.Length - 1 Then
                                                RtnChk = False
                                                ComStat = ComStat And Not 2       ' 通信エラー
                                                Call BCSPort.PortClose()
                                                GoTo RETURN_STEP
                                            Else
                                                ' NEXT_PORT skips all remaining speeds and formats
                                                ' for this port, and the port is closed at the top
                                                ' of the next pass if it is still listed.
                                                GoTo NEXT_PORT
                                            End If
                                        Else
                                            ComStat = ComStat And Not 1         ' 通信エラー
                                            Call BCSPort.PortClose()
                                            GoTo RETURN_STEP
                                        End If
                                    End Try
                                    ' ComErrMk classifies the reply; only Ecst._OK counts as an
                                    ' answer, and any other result moves on to the next address.
                                    OCK.GetOK = ComErrMk(OCK.Sdt.strRecv)

                                    If OCK.GetOK = Ecst._OK Then      ' 正常と判断
                                        RtnChk = True
                                    End If
                                    If RtnChk = True Then
                                        ' The answering address is saved, and the timeout and send
                                        ' wait are taken from PortPr before the port is closed.
                                        PortPr.SendAdr = n    '機器アドレス

                                        BCSPort.TimeOut = PortPr.TimeOut
                                        BCSPort.Sendwait = PortPr.Sendwait
                                        Call BCSPort.PortClose()            'COMポートのクローズ
                                        ComStat = ComStat And Not 1  ' 通信中
                                        GoTo RETURN_STEP
                                    End If
                                Next

                            Else
                                '中断ボタンを押されたときの動作
                                System.Windows.Forms.Application.DoEvents()
                                ' When the open fails, the stop request is still checked, so a
                                ' stopped sweep does not go on through the untried settings.
                                If (MonStat And 64) Then
                                    RtnChk = False
                                    Call BCSPort.PortClose()           'COMポートのクローズ
                                    ComStat = ComStat And Not 1        ' 通信中
                                    Application.UseWaitCursor = False
                                    GoTo RETURN_STEP
                                End If
                            End If
                            '中断ボタンを押されたときの動作
                            System.Windows.Forms.Application.DoEvents()
                            ' The same stop check is repeated after each stop bit, format and
                            ' speed, so a request is seen even when the address loop does not run.
                            If (MonStat And 64) Then
                                RtnChk = False
                                If Comchk.ComportChk1() Then
                                    Call BCSPort.PortClose() 'COMポートのクローズ
                                    ComStat = ComStat And Not 1        ' 通信中
                                End If
                                Application.UseWaitCursor = False
                                GoTo RETURN_STEP
                            End If
                        Next
                        '中断ボタンを押されたときの動作
                        System.Windows.Forms.Application.DoEvents()
                        If (MonStat And 64) Then
                            RtnChk = False
                            If Comchk.ComportChk1() Then
                                Call BCSPort.PortClose() 'COMポートのクローズ
                                ComStat = ComStat And Not 1        ' 通信中
                            End If
                            Application.UseWaitCursor = False
                            GoTo RETURN_STEP

                        End If
NEXT_FORMAT:              'プロトコル3の場合に押されたときのエラールート
                    Next
                    '中断ボタンを押されたときの動作
                    System.Windows.Forms.Application.DoEvents()
                    If (MonStat And 64) Then
                        RtnChk = False
                        If Comchk.ComportChk1() Then
                            Call BCSPort.PortClose() 'COMポートのクローズ
                            ComStat = ComStat And Not 1        ' 通信中
                        End If
                        Application.UseWaitCursor = False
                        GoTo RETURN_STEP
                    End If
                Next
                '中断ボタンを押されたときの動作
                System.Windows.Forms.Application.DoEvents()
                If (MonStat And 64) Then
                    RtnChk = False
                    If Comchk.ComportChk1() Then
                        Call BCSPort.PortClose() 'COMポートのクローズ
                        ComStat = ComStat And Not 1        ' 通信中
                    End If
                    Application.UseWaitCursor = False
                    GoTo RETURN_STEP
                End If
            End If
NEXT_PORT:
        Next

        ' Reached when the port loop ends without an answer; RtnChk is still False, so the method
        ' returns False.
        Call BCSPort.PortClose()            'COMポートのクローズ
        ComStat = ComStat And Not 1  ' 通信エラー
RETURN_STEP:
        Application.UseWaitCursor = False
        ComChk_C5 = RtnChk

    End Function
    ''-------------------------------------------------------------------------------
    ''　機能：通信チェック処理（コミュニケーションプロトコル5でない)
    ''　引数：
    ''　戻値：bool(true)、エラー(false)
    ''　機能説明：通信チェックを行う（RS422COMMによる内部関数）
    ''　備考：
    ''-------------------------------------------------------------------------------
    Public Function ComChk_NonC5() As Boolean

        ' Tries each listed port once at address 0 with fixed settings (protocol 0, 9600 bps, Even
        ' parity, 7 data bits, 1 stop bit) and returns True on the first reply that ComErrMk
        ' accepts.
        Dim RtnChk As Boolean
        '-----------------------------------------------------
        '機能：通信可能ポート数→最終まで
        '-----------------------------------------------------
        ' 通信情報の設定(0-9600-Even-7-1)

        BCSPort.SelectProtocol = 0
        BCSPort.BaudRate = "9600"
        BCSPort.Parity = Parity.Even
        BCSPort.DataBit = "7"
        BCSPort.StopBit = "1"
        BCSPort.TimeOut = PortPr.TimeOut '設定値を読み込む
        BCSPort.Sendwait = 0
        BCSPort.ComMsgCheck = True          ' 通信時の応答自動設定：ON

        '2013.06.10
        '通信ポートが違っていれば閉じる
        If Comchk.ComportChk1() Then
            BCSPort.PortClose()
        End If

        ' PortPr is reset to address 0 and the same defaults before any port is tried, whatever
        ' the outcome.
        PortPr.SendAdr = 0    '機器アドレス
        PortPr.Protocol = 0
        PortPr.Speed = "9600"
        PortPr.Parity = 2 '2012.10.24 Add
        PortPr.Stopbit = "1"

        PortPr.Databit = "7"

        RtnChk = False

        Try

            Dim portNames As String()
            ' With no port listed, bit 8192 is cleared and the GoTo leaves the Try straight for
            ' RETURN_STEP, returning False.
            portNames = System.IO.Ports.SerialPort.GetPortNames()
            '2013.06.12
            If portNames.Length > 0 Then
                ComStat = ComStat Or 8192
            Else
                ComStat = ComStat And Not 8192
                GoTo RETURN_STEP:
            End If
            For Each Port1 As String In portNames
                System.Windows.Forms.Application.DoEvents()

                If Comchk.ComportChk1() Then
                    Call BCSPort.PortClose()            'COMポートのクローズ
                End If

                BCSPort.Port = Port1
                '-------------------------------------------------------
                '機能：ポートが既に開かれていればリターン
                '　Bps        ：9600
                '　Parity     ：Even
                '　Databit    ：7
                '　Stopbit    ：1
                '-------------------------------------------------------
                If BCSPort.PortOpen() Then
                    Try
                        Call Sleep_Run(1)

                        If Demo_Flg = False Then
                            ' Address 0 is sent as Chr(32), a space, with a blank subcommand and
                            ' read command.
                            OCK.Sdt.strRecv = SendDT(Chr(32 + PortPr.SendAdr), " ", " ", "0000", "", 1, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                        End If
                    Catch ex As Exception
                        ' Every send exception is first shown in a message box. Numbers 8018 and
                        ' 8021 then show an error message, clear ComStat bit 8192 and return
                        ' False; any other number clears bit 1 and returns False, so no later port
                        ' is tried after a failed send.
                        Call MsgBox(ex)
                        If Err.Number = 8018 Or Err.Number = 8021 Then
                            Call Beep()
                            Call Beep()
                            Call MsgBox(My.Resources.msgbox026, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, My.Resources.msg000) '"通信エラー"
                            ComStat = ComStat And Not 8192       ' 通信エラー
                            If Comchk.ComportChk1() Then
                                Call BCSPort.PortClose()           'COMポートのクローズ
                            End If
                            GoTo RETURN_STEP:
                        Else
                            ComStat = ComStat And Not 1         ' 通信エラー
                            Call BCSPort.PortClose()
                            GoTo RETURN_STEP
                        End If
                    End Try
                    ' 正常に受信出来たか確認
                    OCK.GetOK = ComErrMk(OCK.Sdt.strRecv)

                    ' OK:受信ちゃんと出来た 以外の時は、コミュニケーション出来ない機種
                    If OCK.GetOK = Ecst._OK Then
                        RtnChk = True       ' 正常と判断
                        If Comchk.ComportChk1() Then
                            Call BCSPort.PortClose()            'COMポートのクローズ
                            ComStat = ComStat And Not 1   ' 通信中
                        End If
                        GoTo RETURN_STEP:

                    End If
                Else
                    ' When the port cannot be opened, bit 1 is cleared and the loop moves on to
                    ' the next listed port.
                    ComStat = ComStat And Not 1   ' 通信中
                End If
            Next
        Catch ex As Exception
            ' Any exception raised in the Try lands here, and only number 8005 clears Err. In both
            ' cases the method goes on to the close below and returns the current RtnChk.
            If Err.Number = 8005 Then
                Call Err.Clear()
            End If
        End Try

        ' Reached after the port loop ends with no answer; the last port is closed if it is still
        ' listed.
        If Comchk.ComportChk1() Then
            Call BCSPort.PortClose()            'COMポートのクローズ
            ComStat = ComStat And Not 1   ' 通信中
        End If
RETURN_STEP:
        ComChk_NonC5 = RtnChk

    End Function
    Public Function ComChk_manualset() As Boolean
        ' Steps unit addresses 1 to PortPr.MaxNo on the port already named in BCSPort, encodes
        ' each in the form PortPr.Protocol needs, and returns True at the first accepted reply. A
        ' send error or an accepted reply ends the loop, while a rejected reply or a failed open
        ' moves on to the next address. With MaxNo below 1 the loop does not run and False is
        ' returned.
        Dim RtnChk As Boolean
        RtnChk = False

        For ComNo As Integer = 1 To PortPr.MaxNo
            Dim Send_String As String
            Select Case PortPr.Protocol

                Case 0 ' 標準
                    ' 機器アドレス設定
                    Send_String = Chr(32 + (ComNo - 1))
                    OCK.Sdt.strSub = " "
                    OCK.Sdt.strCommand.Read = " "
                    OCK.Sdt.strDatanum = ""
                    OCK.Sdt.strBytenum = ""

                Case 2, 3  'プロトコル2,3
                    ' Protocols 2 and 3 send the one-based number as two hex digits, so ComNo 1
                    ' gives "01" and ComNo 26 gives "1A". The request has subcommand "00", read
                    ' command "03", one data item and byte count "02".
                    Send_String = Microsoft.VisualBasic.Right("00" & Hex(ComNo), 2)
                    OCK.Sdt.strSub = "00"
                    OCK.Sdt.strCommand.Read = "03"
                    OCK.Sdt.strDatanum = "0001"
                    OCK.Sdt.strBytenum = "02"
                Case Else
                    ' Any other protocol value falls back to the protocol-0 request.
                    Send_String = Chr(32 + (ComNo - 1))
                    OCK.Sdt.strSub = " "
                    OCK.Sdt.strCommand.Read = " "
                    OCK.Sdt.strDatanum = ""
                    OCK.Sdt.strBytenum = ""
            End Select

            Try
                System.Windows.Forms.Application.DoEvents()
                ' The port is closed if listed and reopened for each address, so every try starts
                ' from a new open.
                If Comchk.ComportChk1() Then
                    Call BCSPort.PortClose()            'COMポートのクローズ
                End If
                If BCSPort.PortOpen Then
                    Try
                        If Demo_Flg = False Then
                            OCK.Sdt.strRecv = Comchk.SendDT(Send_String, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, "0000", "", 1, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                        End If
                    Catch ex As Exception
                        ' After the exception is shown, numbers 8018 and 8021 add the error
                        ' message and clear bit 8192, and any other number clears bit 1; both
                        ' leave the loop with RtnChk False.
                        Call MsgBox(ex)
                        If Err.Number = 8018 Or Err.Number = 8021 Then
                            Call Beep()
                            Call Beep()
                            Call MsgBox(My.Resources.msgbox026, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, My.Resources.msg000) '"通信エラー"
                            ComStat = ComStat And Not 8192       ' 通信エラー
                            If Comchk.ComportChk1() Then
                                Call BCSPort.PortClose()           'COMポートのクローズ
                            End If
                            Exit For
                        Else
                            ComStat = ComStat And Not 1         ' 通信エラー
                            Call BCSPort.PortClose()
                            Exit For
                        End If
                    End Try
                    ' 正常に受信出来たか確認
                    OCK.GetOK = ComErrMk(OCK.Sdt.strRecv)

                    ' OK:受信ちゃんと出来た 以外の時は、コミュニケーション出来ない機種
                    If OCK.GetOK = Ecst._OK Then
                        RtnChk = True       ' 正常と判断
                        If Comchk.ComportChk1() Then
                            Call BCSPort.PortClose()            'COMポートのクローズ
                            ComStat = ComStat And Not 1   ' 通信中
                        End If
                        ' Exit For leaves the loop without passing NEXT_UNIT; the port was closed
                        ' just above.
                        Exit For
                    Else
                        ' A rejected reply jumps to NEXT_UNIT, which closes the port before the
                        ' next address.
                        GoTo NEXT_UNIT:

                    End If
                Else
                    ComStat = ComStat And Not 1   ' 通信中
                End If
            Catch ex As Exception
                ' Exceptions from the open, the close or ComErrMk are caught here and the loop
                ' goes on to NEXT_UNIT; number 8005 also clears Err.
                If Err.Number = 8005 Then
                    Call Err.Clear()
                End If
            End Try
NEXT_UNIT:
            If Comchk.ComportChk1() Then
                Call BCSPort.PortClose()            'COMポートのクローズ
                ComStat = ComStat And Not 1   ' 通信中
            End If

        Next
        ComChk_manualset = RtnChk
    End Function
    ''-------------------------------------------------------------------------------
    ''　機能：オプション仕様(『使用』・『スロー入力形式』)を取得する
    ''　引数：　なし
    ''　戻値：　True = 成功、False = 失敗
    ''　備考：
    ''-------------------------------------------------------------------------------
    Public Function OptionChk() As Boolean
        ' Reads two option items, Com_Kmk(136) and Com_Kmk(137), from every unit address 0 to
        ' Connect_Max inclusive, and stores them in the current and target arrays and in DataRD.
        ' The first reply that ComErrMk rejects returns False at once, so units already read keep
        ' their new values and the rest are unchanged. In demo mode no request is sent and fixed
        ' values are stored instead of reply data.
        Dim tmpval2 As Short
        Dim I As Short
        Dim j As Short

        For I = 0 To Connect_Max
            '機器アドレス設定
            OCK.Sdt.strAdr = Chr(32 + I)
            For j = 136 To 137
                Sleep_Run(1)
                'コマンド・サブコマンド
                OCK.Sdt.strKoumoku = Com_Kmk(j)

                If Demo_Flg = False Then
                    ' 応答処理 0000-9999
                    OCK.strRecv = SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, "", 1, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                    OCK.GetOK = ComErrMk(OCK.strRecv)
                Else
                    OCK.GetOK = Ecst._OK
                End If
                ' 正常に受信出来たか確認
                If OCK.GetOK <> Ecst._OK Then
                    OptionChk = False
                    Exit Function
                End If

                If Demo_Flg = False Then
                    ' The reply data is read as hexadecimal: a field "1A" becomes Val("&H1A") =
                    ' 26.
                    tmpval2 = Val("&H" & (BCSPort.GetNData(Nothing, 1)))
                    ' Item 136 goes to OPUSE, OPUSENew and DataRD column 135, and item 137 goes to
                    ' SETTYPE, SETTYPENew and column 136, so the DataRD column is one below the
                    ' item index. Current and target arrays receive the same value, so they start
                    ' equal.
                    Select Case j

                        Case 136 ' 仕様オプション
                            OPtemp = tmpval2
                            OPUSENew(I) = OPtemp ' 目標値
                            OPUSE(I) = OPtemp
                            DataRD(I, 135) = CStr(OPUSE(I))
                        Case 137 ' 仕様オプション
                            SEtemp = tmpval2
                            SETTYPENew(I) = SEtemp ' 目標値
                            SETTYPE(I) = SEtemp
                            DataRD(I, 136) = CStr(SETTYPE(I))
                    End Select
                Else
                    '----- 2013.06.25追加 -----
                    Select Case j

                        Case 136 ' 仕様オプション
                            ' Demo mode stores fixed constants for both items in the same places a
                            ' reply value would go.
                            tmpval2 = &H1A1
                            OPtemp = tmpval2
                            OPUSENew(I) = OPtemp ' 目標値
                            OPUSE(I) = OPtemp
                            DataRD(I, 135) = CStr(OPUSE(I))
                        Case 137 ' 仕様オプション
                            tmpval2 = &H21
                            SEtemp = tmpval2
                            SETTYPENew(I) = SEtemp ' 目標値
                            SETTYPE(I) = SEtemp
                            DataRD(I, 136) = CStr(SETTYPE(I))
                    End Select
                End If
            Next j
        Next I


        ' True when every unit returned accepted replies for both items, and also when Connect_Max
        ' is below 0 and no unit is read.
        OptionChk = True

    End Function
    ''-------------------------------------------------------------------------------
    ''　機能：通信するポートが違っていればClose
    ''　引数：なし
    ''　戻値：なし
    ''　機能説明：
    ''　備考：
    ''-------------------------------------------------------------------------------
    Friend Function ComportChk1() As Boolean
        ' Returns True when the name in BCSPort.Port matches one of the names the system lists
        ' now, and False otherwise; callers use it to decide whether to attempt closing the port.
        Dim RtnChk As Boolean = False

        Dim j As String
        Dim portcom As String()

        portcom = System.IO.Ports.SerialPort.GetPortNames()

        If Len(portcom.ToString) > 0 Then
            For Each j In portcom
                ' The first match returns True at once; with no match the loop ends and the False
                ' held in RtnChk is returned.
                If j = BCSPort.Port Then

                    Return True

                End If
            Next
        Else
            Return False
        End If

        ComportChk1 = RtnChk

    End Function

End Class
