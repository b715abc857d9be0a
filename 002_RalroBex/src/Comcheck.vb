' Manages the serial link to the connected units. It copies stored settings from PortPr into the
' shared BCSPort object, and Com2OCK copies them back. It fills the request fields of OCK.Sdt for
' the chosen protocol, sends requests through SendDT and sorts each reply with ComErrMk. ComStat,
' RunStat, MonStat and OckStat are bit-flag words shared with other code. Comm_ware in ComStat is
' set once the port has opened for a check or send, and clearing it makes AllKmkSet stop. The port
' settings and the OCK.Sdt command, sub-address, count and retry fields must be filled first, by
' LoadComSet with Protocol_Update1 or by the two USB-mode methods, because the checks read them as
' they stand.
Option Explicit On

Partial Public Class Comcheck

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs when this class raises cStatus. The seven values arrive already formatted as text and
    ''' are shown unchanged. Refresh repaints the form at once instead of waiting for the next paint
    ''' cycle.
    ''' </summary>
    Friend Sub cStatus_Show(ByVal cProtocol As String, ByVal cPort As String, ByVal cSpeed As String, ByVal cDatabit As String, _
                     ByVal cParity As String, ByVal cStopbit As String, ByVal cAdr As String) Handles Me.cStatus
        '***   説明   ***************************************************************
        '   引数      : void
        '   機能説明  : 初期通讯设定画面表示内容表示
        '   戻り値    : void
        '*************************************************************************
        With SubDisp_WaitDisp
            .Lbl_Protocol.Text = cProtocol
            .Lbl_Port.Text = cPort
            .Lbl_Speed.Text = cSpeed
            .Lbl_Databit.Text = cDatabit
            .Lbl_Parity.Text = cParity
            .Lbl_Stopbit.Text = cStopbit
            .Lbl_No.Text = cAdr
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Called from Catch blocks, so Err holds the error just caught. Only the three listed error
    ''' numbers are handled; any other leaves the flags alone and returns False.
    ''' </summary>
    Private Function CommErrorShow() As Boolean
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : ユーザーへ通訊状態を知らせます
        '             : 
        '   戻り値    : True/False
        '*************************************************************************
        CommErrorShow = False

        If Err.Number = 8018 OrElse Err.Number = 8021 OrElse Err.Number = 5 Then
            Beep()
            ' The message box appears only while Comm_ware is still set, and Comm_ware is cleared
            ' just before it. A run of failing sends therefore shows one box and then only beeps,
            ' until something sets Comm_ware again.
            If (ComStat And E_statCOM.Comm_ware) <> E_statCOM.Comm_sleep Then
                ComStat = ComStat And Not (E_statCOM.Comm_ware)

                MsgBox(My.Resources.msgbox001 & vbNewLine & My.Resources.msgbox002, MsgBoxStyle.Critical, My.Resources.msg000)
            End If
            CommErrorShow = True
            ' The _Send bit is cleared for every handled error, whether or not the box was shown.
            ComStat = ComStat And Not (ComSt._Send)
        End If
    End Function

    ''' <summary>
    ''' Maps a raw reply to one result code. The reply layout depends on BCSPort.SelectProtocol,
    ''' which LoadComSet takes from PortPr.Protocol and the USB-mode setup sets to 0. It returns
    ''' Comdat_OK, _NonRespon, Protcol_error or one of the five listed error kinds.
    ''' </summary>
    Friend Function ComErrMk(ByVal RecDT As String) As Integer
        '***   説明   ***************************************************************
        '   引数      : RecDT(受信データ)
        '   機能説明  : 受信データにより、エラー内容を判断します 
        '   戻り値    : エラー情報一覧 及び 0 : OK 99 : Error 
        '*************************************************************************
        Const ECK As String = "0102031112"                  'エラー内容格納(設定値チェック時)
        Dim Eck_Adr As String                               'エラーアドレス
        Dim RE_DT As String                                 '返答コマンド確認用
        Dim Eck_Adr_num As UShort
        Dim i As Integer

        ' Default result, returned at the end only when SelectProtocol matches none of the three
        ' cases.
        ComErrMk = E_statErr.Comdat_OK
        Select Case BCSPort.SelectProtocol
            Case DorreZo.ProtStat._Proly1 'SHINKOプロトコル
                ' In this protocol the first character of the reply is the control character that
                ' says whether the request was accepted.
                RE_DT = Left(RecDT, 1)
                Select Case RE_DT
                    ' An empty reply or ESC counts as no answer and returns _NonRespon, the same
                    ' value the other branches return for an empty reply.
                    Case "", Chr(ESC)
                        Return Ecst._NonRespon
                    Case Chr(ACK)
                        Return E_statErr.Comdat_OK
                    Case Chr(NAK)
                        ' The error digit is the third character, so a NAK reply needs at least
                        ' three characters.
                        Eck_Adr = RecDT.Substring(2, 1)                     'エラーアドレス
                        ' The character after the NAK is a digit from 1 to 5 that picks the error
                        ' in the order listed; any other code is an error of no listed kind.
                        Return If(Choose(CShort(Eck_Adr), Ecst._NonCmd, Ecst._NonItem, Ecst._OutRange, Ecst._ATStat, Ecst._KeyStat), E_statErr.Protcol_error)
                    Case Else
                        Return E_statErr.Protcol_error
                End Select

            Case DorreZo.ProtStat._DTComOLD 'MODBUS-RTU

                ' Mid counts from 1, so this takes the fourth and fifth characters. For a reply
                ' ":018303..." it gives "83". A reply shorter than four characters gives an empty
                ' string and falls into the no-answer case.
                RE_DT = Mid(RecDT, 4, 2)    'ファンクションコードが返って来る場所

                Select Case RE_DT
                    Case "", " "
                        Return Ecst._NonRespon
                    Case "03", "06", "10"
                        Return E_statErr.Comdat_OK
                    ' "83" and "86" are the read and write function codes 03 and 06 with 80 hex
                    ' added, marking a refused request.
                    Case "83", "86"
                        ' The error code sits right after the function code. In ":018303..." this
                        ' is "03", which picks _OutRange.
                        Eck_Adr = RecDT.Substring(5, 2)
                        ' The error code is looked up in ECK and turned into a 1-based choice
                        ' index. "03" is found at 4, and (4 + 2) / 2 = 3 gives _OutRange. "12" is
                        ' found at 8 and gives 5, _KeyStat. A code not in ECK gives (-1 + 2) / 2 =
                        ' 0.5, which rounds to 0; Choose returns Nothing for index 0, and the reply
                        ' counts as an error of no listed kind.
                        Eck_Adr_num = CType(((ECK.IndexOf(Eck_Adr) + 2) / 2), UShort)
                        Return If(Choose(Eck_Adr_num, Ecst._NonCmd, Ecst._NonItem, Ecst._OutRange, Ecst._ATStat, Ecst._KeyStat), E_statErr.Protcol_error)   '"83"ｴﾗｰ発生 03ｺﾏﾝﾄﾞ
                    Case Else
                        Return E_statErr.Protcol_error
                End Select

            Case DorreZo.ProtStat._DTCom ' ModbusNx232M
                Dim strhex As String = Nothing
                ' The length test guarantees at least five bytes, so the hex string below has at
                ' least ten digits and the Substring calls cannot run past its end.
                If IsNothing(RecDT) Or RecDT = "" Then              'タイムアウトチェック&受信データ長チェック
                    Return Ecst._NonRespon
                ElseIf RecDT.Length < 5 Then
                    Return E_statErr.Protcol_error
                End If

                ' Each received character becomes two hex digits. AscW of Chr(3) is 3, Hex gives
                ' "3", and Right("003", 2) gives "03". The bytes 01 86 02 become "018602". A code
                ' above FF keeps only its low two digits.
                For i = 0 To RecDT.Length - 1
                    strhex = strhex & Right("00" & Hex(AscW(RecDT.Substring(i, 1))), 2)
                Next

                ' The second byte is the function code, since the first byte is the unit address.
                RE_DT = strhex.Substring(2, 2)                         'ファンクションコード取り出し
                Select Case RE_DT
                    Case "", " "                                        'ブランク又はNON

                        Return Ecst._NonRespon
                    Case "03", "06", "10"                               '正常処理
                        Return E_statErr.Comdat_OK
                    ' "90" is the multi-register write code 10 with 80 hex added, beside the
                    ' refused 03 and 06.
                    Case "83", "86", "90"
                        ' The third byte is the error code. With the reply bytes 01 86 02, "02" is
                        ' found in ECK at 2, (2 + 2) / 2 = 2, and the result is _NonItem.
                        Eck_Adr = strhex.Substring(4, 2)                      'エラーアドレス
                        Eck_Adr_num = CType(((ECK.IndexOf(Eck_Adr) + 2) / 2), UShort)

                        Return If(Choose(Eck_Adr_num, Ecst._NonCmd, Ecst._NonItem, Ecst._OutRange, Ecst._ATStat, Ecst._KeyStat), E_statErr.Protcol_error) '03又は16ｺﾏﾝﾄﾞｴﾗｰ
                    Case Else
                        Return E_statErr.Protcol_error
                End Select
        End Select

        Return ComErrMk

    End Function

    ''' <summary>
    ''' Reapplies the stored settings to BCSPort. The port is closed and reopened first, and the
    ''' protocol, line settings, send wait and time-out from PortPr are then assigned.
    ''' </summary>
    Sub LoadComSet()
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : 初期通讯设定を読み込みます
        '   戻り値    : なし
        '*************************************************************************

        Try
            BCSPort.PortClose()             'ポートクローズ
            BCSPort.PortOpen()              'ポートオープン

            BCSPort.SelectProtocol = PortPr.Protocol
            BCSPort.Port = PortPr.Port
            BCSPort.BaudRate = PortPr.Speed
            ' The numbers 0, 1 and 2 are the values of Parity.None, Odd and Even, which Com2OCK
            ' stores as text. Any other stored value, including Mark or Space, loads as Even.
            Select Case PortPr.Parity
                Case 0
                    BCSPort.Parity = IO.Ports.Parity.None
                Case 1
                    BCSPort.Parity = IO.Ports.Parity.Odd
                Case 2
                    BCSPort.Parity = IO.Ports.Parity.Even
                Case Else
                    BCSPort.Parity = IO.Ports.Parity.Even
            End Select
            BCSPort.DataBit = PortPr.Databit
            ' The stored number is used as the StopBits value, so 1 loads as One and 2 as Two.
            BCSPort.StopBit = CType(PortPr.Stopbit, IO.Ports.StopBits)
            BCSPort.Sendwait = PortPr.Sendwait
            BCSPort.TimeOut = PortPr.TimeOut                                'ﾀｲﾑｵｰﾄﾞ
            BCSPort.ComMsgCheck = True              'ｺﾒﾝﾄﾚｽﾎﾟﾝｽチェック有り
        Catch ex As Exception

            ' For error 8021 the port is opened and closed again, so it is left closed. Any other
            ' exception is swallowed with the settings partly applied.
            If Err.Number = 8021 Then
                BCSPort.PortOpen()

                BCSPort.PortClose()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the OCK.Sdt request fields for unit number i under the stored protocol. Protocol 1, or
    ''' any number not listed, keeps the previous read and write commands but still gets the
    ''' single-character address.
    ''' </summary>
    Sub Protocol_Update1(ByVal i As Short)
        'パラメーター更新
        Dim str As String
        str = i.ToString
        Select Case PortPr.Protocol                             'プロトコル種類
            Case 0 'SHINKOプロトコル
                OCK.Sdt.strCommand.Read = " "
                OCK.Sdt.strCommand.Write = "P"
            Case 2 ' ModbusRTU ASCIIモード
                OCK.Sdt.strCommand.Read = "03"
                OCK.Sdt.strCommand.Write = "06"
            Case 3 ' ModbusNx232M ASCIIモード
                OCK.Sdt.strCommand.Read = "03"
                OCK.Sdt.strCommand.Write = "06"
        End Select
        ' Every request reads or writes one data word, written as a count of 1 and 2 bytes.
        OCK.Sdt.strDatanum = "0001"
        OCK.Sdt.strBytenum = "02"
        Select Case PortPr.Protocol
            Case 0 'SHINKOプロトコル
                ' The TALVILIO address is a single character, the unit number plus 32. Unit 1 is
                ' Chr(33) "!" and unit 10 is Chr(42) "*".
                OCK.Sdt.strAdr = Chr(32 + i)   'ｱﾄﾞﾚｽｾｯﾄ 01～99
                OCK.Sdt.strSub = " "
            Case 2 ' ModbusRTU ASCIIモード
                ' Hex converts the decimal text of i to hexadecimal, padded to two digits. Unit 10
                ' becomes "0A" and unit 255 "FF". Unit 256 gives "100", which Right cuts to "00".
                OCK.Sdt.strAdr = Right("00" & Hex(str), 2)                      'ｱﾄﾞﾚｽｾｯﾄ 01～99
                OCK.Sdt.strSub = "00"                                       'ｻﾌﾞｱﾄﾞﾚｽｾｯﾄ
            Case 3 ' ModbusNx232M ASCIIモード
                OCK.Sdt.strAdr = Right("00" & Hex(str), 2)                      'ｱﾄﾞﾚｽｾｯﾄ 01～99
                OCK.Sdt.strSub = "00"                                       'ｻﾌﾞｱﾄﾞﾚｽｾｯﾄ
            Case Else
                OCK.Sdt.strAdr = Chr(32 + i)   'ｱﾄﾞﾚｽｾｯﾄ 01～99
                OCK.Sdt.strSub = " "
        End Select

        ' The retry count is copied last; SetComChk1 passes it to SendDT.
        OCK.Sdt.Retry = PortPr.Retry


    End Sub

    ''' <summary>
    ''' Sets the request fields for the fixed TALVILIO-style link, whatever PortPr.Protocol says. It
    ''' pairs with LoadComSet_USBmode_talvilio, which sets SelectProtocol to 0.
    ''' </summary>
    Sub Protocol_Update_USBmode()
        'パラメーター更新
        OCK.Sdt.strCommand.Read = " "
        OCK.Sdt.strCommand.Write = "P"

        OCK.Sdt.strDatanum = "0001"
        OCK.Sdt.strBytenum = "02"
        ' A blank is Chr(32), the character the TALVILIO scheme uses for unit 0.
        OCK.Sdt.strAdr = " "
        OCK.Sdt.strSub = " "
        OCK.Sdt.Retry = PortPr.Retry


    End Sub

    ''' <summary>
    ''' Reverse of LoadComSet: saves the current port settings into PortPr. Parity and stop bits are
    ''' saved as their enum numbers in text, which LoadComSet reads back. Retry and ComMsgCheck are
    ''' not saved.
    ''' </summary>
    Sub Com2OCK()
        '出荷パラメーターに更新
        PortPr.Protocol = CType(BCSPort.SelectProtocol, Short)
        PortPr.Port = BCSPort.Port
        PortPr.Parity = CType(BCSPort.Parity, String)
        PortPr.Speed = BCSPort.BaudRate
        PortPr.Databit = BCSPort.DataBit
        PortPr.Stopbit = CType(BCSPort.StopBit, String)
        ' CType to Short throws if the time-out or send wait is above 32767.
        PortPr.TimeOut = CType(BCSPort.TimeOut, Short)
        PortPr.Sendwait = CType(BCSPort.Sendwait, Short)


    End Sub
    ''' <summary>
    ''' Scans unit addresses 0 to PortPr.MaxNo and stops at the first unit that answers. Units tried
    ''' before it are flagged False in Connectflg, and later units keep their old flags. It returns
    ''' False if the port will not open, in demo mode, or when no unit answers.
    ''' </summary>
    Friend Function SetComChk() As Boolean
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : 通信チェックの内容を表示
        '             : 
        '   戻り値    : True/False
        '*************************************************************************
        SetComChk = False

        '通信有りをセット
        BCSPort.PortClose()
        ' A failed open clears Comm_ware, so the next SendDT call closes and reopens the port.
        If BCSPort.PortOpen() = False Then
            ComStat = ComStat And Not (E_statCOM.Comm_ware)
            Exit Function
        End If

        '実行中指示を設定
        Try

            ' Setting Comm_ware before the scan makes SendDT reuse the port just opened instead of
            ' reopening it for each address.
            ComStat = ComStat Or E_statCOM.Comm_ware

            If Demo_Flg = False Then

                For i As Integer = 0 To PortPr.MaxNo
                    ' Whatever the protocol, the address is sent in the single-character form, so
                    ' unit 0 is a blank and unit 1 is "!". Each address is tried once, since the
                    ' retry argument is 1.
                    OCK.Sdt.strAdr = Chr(32 + i)   'ｱﾄﾞﾚｽｾｯﾄ 01～99
                    OCK.Sdt.strRecv = SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, "0000", , 1, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                    OCK.Sdt.GetOK = ComErrMk(OCK.Sdt.strRecv)
                    If OCK.Sdt.GetOK = Ecst._OK Then
                        Connectflg(i) = True
                        SetComChk = True

                        ' Exit Try leaves the loop and the Try block together, so the True result
                        ' is kept.
                        Exit Try
                    Else
                        Connectflg(i) = False
                    End If
                Next

            End If

        Catch ex As Exception
            CommErrorShow()
        End Try

    End Function

    ''' <summary>
    ''' Checks the one unit already set in OCK.Sdt.strAdr, using the stored retry count. Unlike
    ''' SetComChk, a failed open here leaves Comm_ware as it was.
    ''' </summary>
    Friend Function SetComChk1() As Boolean
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : 通信チェックの内容を表示
        '             : 
        '   戻り値    : True/False
        '*************************************************************************
        SetComChk1 = False

        '通信有りをセット
        BCSPort.PortClose()
        If BCSPort.PortOpen() = False Then
            SetComChk1 = False
            Exit Function
        End If

        '実行中指示を設定
        OCK.Sdt.strRecv = ""
        Try
            ComStat = ComStat Or E_statCOM.Comm_ware

            If Demo_Flg = False Then                'デマンド実験時は無効
                OCK.Sdt.strRecv = SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, "0000", , CShort(OCK.Sdt.Retry), OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
            End If

        Catch ex As Exception
            CommErrorShow()
        End Try
        ' In demo mode or after an exception nothing was received, and the empty reply counts as
        ' no answer.
        OCK.Sdt.GetOK = ComErrMk(OCK.Sdt.strRecv)


        If OCK.Sdt.GetOK = Ecst._OK Then
            SetComChk1 = True
        End If


    End Function

    ''' <summary>
    ''' Sets the fixed TALVILIO link of 9600 baud, even parity, 7 data bits and one stop bit, with
    ''' no send wait. Only the port and the time-out come from PortPr. The port is left closed until
    ''' the next check, or a SendDT call that finds Comm_ware clear, opens it.
    ''' </summary>
    Sub LoadComSet_USBmode_talvilio()
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : 初期通讯设定を読み込みます
        '   戻り値    : なし
        '*************************************************************************

        Try
            BCSPort.PortClose()             'ポートクローズ

            BCSPort.SelectProtocol = 0
            BCSPort.Port = PortPr.Port
            BCSPort.BaudRate = "9600"
            BCSPort.Parity = System.IO.Ports.Parity.Even
            BCSPort.DataBit = 7
            BCSPort.StopBit = System.IO.Ports.StopBits.One
            BCSPort.Sendwait = 0
            BCSPort.TimeOut = PortPr.TimeOut                                'ﾀｲﾑｵｰﾄﾞ
            BCSPort.ComMsgCheck = True              'ｺﾒﾝﾄﾚｽﾎﾟﾝｽチェック有り
        Catch ex As Exception
            ' As in LoadComSet, error 8021 opens and closes the port, and any other exception is
            ' swallowed.
            If Err.Number = 8021 Then
                BCSPort.PortOpen()
                BCSPort.PortClose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 通信データを送信します
    ''' </summary>
    Public Function SendDT(ByVal sAdr As String, ByVal sSub As String, ByVal sCmd As String, ByVal sKmk As String, _
                            Optional ByVal sData As String = "", Optional ByVal Rtry As Short = 1, Optional ByVal Dtnum As String = "", Optional ByVal Bnum As String = "") As String
        '***   説明   ***************************************************************
        '   引数      : String sAdr (アドレス↔038F｢0｣～｢9｣,｢A｣～｢F｣に対応)
        '               String sSub (サブアドレス)
        '               String sCmd (コマンド)
        '               String sKmk (項目コード)
        '               String sData (データ)
        '   機能説明  : 通信データを送信します
        '   戻り値    : String  (返信データ)
        '*************************************************************************

        SendDT = ""

        'SyncLockで処理をロック-----------------
        SyncLock lockThis
            '受信待機状態へ
            If (ComStat And E_statCOM.Comm_ware) <> E_statCOM.Comm_sleep Then

            Else
                ' When Comm_ware is clear in ComStat, the port is closed and reopened on every call.
                ' When it is set, the open port is reused.
                BCSPort.PortClose()             'ポートクローズ

                ' The whole exchange, including this reopen and the buffer clearing, runs inside
                ' SyncLock on lockThis. Two threads calling SendDT therefore cannot mix their
                ' requests on BCSPort. Exit Function below still releases the lock.
                If BCSPort.PortOpen() Then               'ポートオープン(ポート選択はデフォルトのポートに行われます)
                    ComStat = ComStat Or E_statCOM.Comm_ware
                Else
                    ComStat = ComStat And Not (E_statCOM.Comm_ware)
                    ' An open failure returns an empty reply, which ComErrMk sorts as no answer.
                    SendDT = ""
                    Exit Function
                End If
            End If

            ' Both buffers are emptied before each exchange, so bytes left from an earlier
            ' exchange are not read as this reply.
            BCSPort.RecvBufClear()                  'ﾚｼｰﾌﾞﾊﾞｯﾌｧｰｸﾘｱ
            BCSPort.SendBufClear()                  'ｾﾝﾄﾞﾊﾞｯﾌｧｰｸﾘｱ

            BCSPort.EventsCheck = False             'Event発生許可
            Try
                ' In demo mode nothing is sent and the result stays empty.
                If Demo_Flg = False Then
                    'デマンド実験時は無効
                    SendDT = BCSPort.RWcomm(sAdr, sSub, sCmd, sKmk, sData, Rtry, Dtnum, Bnum)

                End If

            Catch Ex As Exception
                ' RWcomm failures are reported through CommErrorShow, which may clear Comm_ware.
                ' They come back as an empty reply instead of an exception.
                CommErrorShow()                         'エラー発生
                SendDT = ""
            End Try
        End SyncLock

    End Function

    ''' <summary>
    ''' Writes item values to the units, one OneKmkSet call per item listed in Com_Wrn. UseKmkChk
    ''' decides which items apply to each unit. Prg counts the items attempted and goes out with the
    ''' AllRdPrg event. Whatever way the loop ends, Finally clears the Ck bits of MonStat and
    ''' OckStat and the cancel bit of RunStat.
    ''' </summary>
    Friend Sub AllKmkSet(Optional ByVal sKmk As Short = 0)
        '***   説明   ***************************************************************
        '   引数      : Void()
        '   機能説明  : 全データー書込を行います。
        '             : 
        '   戻り値    : なし
        '*************************************************************************
        Dim RDChk As Boolean = False
        Dim JDT_no As Short
        Dim KMK_no As Short
        Dim KmkMode As KmkR
        ' Prg is not reset between units. Three items on unit 0 followed by one on unit 1 report
        ' 4.
        Dim Prg As Short = 0        '  進捗状況 )  ＯＫよりチェックするため
        Dim cKmk As String


        Try
            '処理中指示

            Select Case sKmk
                ' sKmk 0 writes every item from DataRD to every unit. Any other value writes a
                ' single item, with the TALVILIO read and write commands forced.
                Case 0                                 '設定対象のセットNoDENDO
                    KmkMode = KmkR._AllRD
                Case Else                                     '項目指定      KmKよりチェックするため
                    KmkMode = KmkR._OneKmk
                    OCK.Sdt.strCommand.Read = " "
                    OCK.Sdt.strCommand.Write = "P"
            End Select

            If KmkMode = KmkR._AllRD Then                       '設定対象のセットNoGAIDENDO
                ' Units run from 0 to Header.Connect_Max, each addressed as Chr(32 + unit). In
                ' demo mode the units are stepped through without writing.
                For JDT_no = 0 To Header.Connect_Max
                    If Demo_Flg = False Then
                        OCK.Sdt.strAdr = Chr(32 + JDT_no)   'ｱﾄﾞﾚｽｾｯﾄ 01～99

                        For Each KMK_no In Com_Wrn
                            ' DoEvents lets the message loop run between items, so a cancel
                            ' request set elsewhere can reach the check that follows.
                            Application.DoEvents()
                            ' A cancel clears the flag and ends the write of every unit.
                            If (RunStat And E_statOPR.SetCancel_ware) <> E_statRUN.Run_sleep Then
                                RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                Exit Sub
                            End If

                            ' A cleared Comm_ware, for example after CommErrorShow or a failed
                            ' open in SendDT, ends the whole write.
                            If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then
                                Exit Sub
                            Else
                                If UseKmkChk(JDT_no, KMK_no, sKmk, KmkMode, True) Then
                                    ' Item number AdrNo_all + 1 ends the item list for the current
                                    ' unit, and the loop moves on to the next unit.
                                    If KMK_no = (AdrNo_all + 1) Then
                                        Exit For
                                    Else
                                        cKmk = Com_Kmk(KMK_no)
                                        Select Case cKmk
                                            Case "00E7"          '運転モード
                                                ' The operation-mode item is written only to units
                                                ' whose SETTYPENew entry has _bit4 set; other units
                                                ' skip it without counting.
                                                If (SETTYPENew(JDT_no) And SetSetNoBit._bit4) = SetSetNoBit._Non Then
                                                    '機種ὖ? χ&　空調卓上SW(SW2-4)
                                                    Continue For
                                                Else
                                                    Prg += 1
                                                End If

                                            ' Select Case compares these codes as strings. Any
                                            ' four-character code that sorts between "0100" and
                                            ' "0113" is skipped, so "010A" is skipped as well as
                                            ' "0105".
                                            Case "0100" To "0113"

                                                Continue For

                                            Case "00FE"
                                                Continue For
                                            Case "00FF"
                                                Continue For
                                            Case "00E3", "00E5" 'ベース風速
                                                Prg += 1
                                            Case Else
                                                Prg += 1
                                        End Select
                                        OCK.Sdt.strKoumoku = Com_Kmk(KMK_no)
                                        If KmkMode <> KmkR._OneKmk Then
                                            ' DataRD columns start at 0 while item numbers start
                                            ' at 1, hence KMK_no - 1. A value of 300 becomes Hex
                                            ' "12C" and is padded to "012C". In this mode RDChk
                                            ' stays False.
                                            OCK.Sdt.strData = Right("0000" & Hex(DataRD(JDT_no, KMK_no - 1)), 4)
                                        Else
                                            RDChk = True
                                        End If

                                        ' For item 118 set to "0001" in single-item mode, the
                                        ' write passes False instead of RDChk.
                                        If KMK_no = 118 AndAlso KmkMode = KmkR._OneKmk AndAlso OCK.Sdt.strData = "0001" Then
                                            Sleep_Run(1)
                                            If OneKmkSet(JDT_no, KMK_no, Com_Kmk(KMK_no), OCK.Sdt.strData, False, False, 255, 0, 0) Then
                                                'パラメータ進捗状況?
                                                If download_flag(JDT_no) Then

                                                    RaiseEvent AllRdPrg(JDT_no, Prg)
                                                End If
                                            Else
                                                '進捗状況?
                                                If writting_comerror Then

                                                    ComStat = ComStat Or E_statCOM.Comerror_ware
                                                    MonStat = MonStat And Not (E_statWin.Ck)
                                                    OckStat = OckStat And Not (E_statOck.Ck)
                                                    RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            '** チェックデジット扱って設定OKで来ない。
                                            Sleep_Run(1)
                                            If OneKmkSet(JDT_no, KMK_no, Com_Kmk(KMK_no), OCK.Sdt.strData, RDChk, False, 255, 0, 0) Then
                                                ' For units whose DataRD column 134 is below 4, a
                                                ' successful write of items 115, 116 or 117 raises
                                                ' no progress event.
                                                If DataRD(JDT_no, 134) < 4 Then '機種?4末満
                                                    If Not (KMK_no = 115 OrElse KMK_no = 116 OrElse KMK_no = 117) Then
                                                        'パラメータ進捗状況?
                                                        If download_flag(JDT_no) Then

                                                            RaiseEvent AllRdPrg(JDT_no, Prg)
                                                        End If
                                                    End If

                                                Else
                                                    'パラメータ進捗状況?
                                                    If download_flag(JDT_no) Then

                                                        RaiseEvent AllRdPrg(JDT_no, Prg)
                                                    End If
                                                End If
                                            Else
                                                '** コメントおよび note p021
                                                '　つどエラーチェックするため中断されるのでインターロック
                                                If writting_comerror Then

                                                    ' With writting_comerror set, a failed write flags
                                                    ' Comerror_ware, clears the run bits and stops every
                                                    ' unit.
                                                    ComStat = ComStat Or E_statCOM.Comerror_ware
                                                    MonStat = MonStat And Not (E_statWin.Ck)
                                                    OckStat = OckStat And Not (E_statOck.Ck)
                                                    RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                                    Exit Sub
                                                Else

                                                    ' Without writting_comerror, a failed write still
                                                    ' reports progress, and the loop goes on to the next
                                                    ' item.
                                                    RaiseEvent AllRdPrg(JDT_no, Prg)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

            Else                                          '設定対象のセットNoSINGLE         非設定対象はExit Sub
                ' In single-item mode only unit SetNo is written. OCK.Sdt.strData is sent as the
                ' caller left it, and RDChk is set to True on the first item written.
                OCK.Sdt.strAdr = Chr(32 + SetNo)   'ｱﾄﾞﾚｽｾｯﾄ 01～99
                For Each KMK_no In Com_Wrn
                    Application.DoEvents()

                    If (RunStat And E_statOPR.SetCancel_ware) <> E_statRUN.Run_sleep Then
                        RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                        ' Here a cancel leaves only the item loop, and Finally then clears the
                        ' flags just as Exit Sub would.
                        Exit For
                    End If

                    If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then
                        Exit Sub
                    Else

                        If UseKmkChk(SetNo, KMK_no, sKmk, KmkMode, True) Then
                            If KMK_no = (AdrNo_all + 1) Then
                                Exit For
                            Else
                                Dim cKmk1 As String
                                cKmk1 = Com_Kmk(KMK_no)
                                Select Case cKmk1
                                    Case "00E7"              '運転モード
                                        If (SETTYPENew(SetNo) And SetSetNoBit._bit4) = SetSetNoBit._Non Then
                                            '機種ὖ? χ&　空調卓上SW(SW2-4)
                                            Continue For
                                        Else
                                            Prg += 1
                                        End If
                                    Case "0100" To "0113"
                                        Continue For
                                    Case "00FE"
                                        Continue For
                                    Case "00FF"
                                        Continue For
                                    Case Else
                                        Prg += 1
                                End Select

                                OCK.Sdt.strKoumoku = Com_Kmk(KMK_no)
                                If KmkMode <> KmkR._OneKmk Then
                                    OCK.Sdt.strData = Right("0000" & Hex(DataRD(SetNo, KMK_no - 1)), 4)
                                Else
                                    RDChk = True
                                End If

                                ' Item 118 with the value "0001" is written without the check
                                ' flag; every other item passes RDChk.
                                If KMK_no = 118 AndAlso KmkMode = KmkR._OneKmk AndAlso OCK.Sdt.strData = "0001" Then
                                    Sleep_Run(1)
                                    If OneKmkSet(SetNo, KMK_no, Com_Kmk(KMK_no), OCK.Sdt.strData, False, False, 255, 0, 0) Then
                                        'パラメータ進捗状況?
                                        If download_flag(SetNo) Then

                                            RaiseEvent AllRdPrg(SetNo, Prg)
                                        End If
                                    Else
                                        '進捗状況?
                                        If writting_comerror Then

                                            ComStat = ComStat Or E_statCOM.Comerror_ware
                                            MonStat = MonStat And Not (E_statWin.Ck)
                                            OckStat = OckStat And Not (E_statOck.Ck)
                                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    '** チェックデジット扱って設定OKで来ない。
                                    Sleep_Run(1)
                                    If OneKmkSet(SetNo, KMK_no, Com_Kmk(KMK_no), OCK.Sdt.strData, RDChk, False, 255, 0, 0) Then
                                        ' The same rule as the all-unit loop: units below 4 in
                                        ' column 134 raise no progress event for items 115 to 117.
                                        If DataRD(SetNo, 134) < 4 Then '機種?4末満
                                            If Not (KMK_no = 115 OrElse KMK_no = 116 OrElse KMK_no = 117) Then
                                                'パラメータ進捗状況?
                                                If download_flag(SetNo) Then

                                                    RaiseEvent AllRdPrg(SetNo, Prg)
                                                End If
                                            End If
                                        Else
                                            'パラメータ進捗状況?
                                            If download_flag(SetNo) Then

                                                RaiseEvent AllRdPrg(SetNo, Prg)
                                            End If
                                        End If
                                    Else
                                        '** コメントおよび note p021
                                        '　つどエラーチェックするため中断されるのでインターロック
                                        If writting_comerror Then

                                            ' A failed write with writting_comerror set stops
                                            ' here. Without it, the failure is passed over with no
                                            ' progress event.
                                            ComStat = ComStat Or E_statCOM.Comerror_ware
                                            MonStat = MonStat And Not (E_statWin.Ck)
                                            OckStat = OckStat And Not (E_statOck.Ck)
                                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                            Exit Sub
                                        End If
                                    End If
                                End If

                            End If
                        End If

                    End If
                Next
            End If
        Catch ex As Exception
            '更新中フラグ OFF
            ComStat = ComStat Or E_statCOM.Comerror_ware
        Finally
            '処理終了指示
            MonStat = MonStat And Not (E_statWin.Ck)
            ' These clears run on every exit, including Exit Sub, cancel and exceptions, so the Ck
            ' bits never stay set after a write.
            OckStat = OckStat And Not (E_statOck.Ck)
            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
        End Try


    End Sub

End Class
