' Polls the connected devices one at a time from a periodic timer, reading one monitor item per
' sweep and storing each reply in the shared DataRD and DataKB tables. ComRD chooses the device
' address and the item, then sends the request through SendDTComRD. SendDTComRD serializes port
' use under lockThis and raises response_wait, so later timer ticks return early until the reply
' is in. Each reply is checked with ComErrMk: success updates the connection and status flags,
' while no reply or an exception marks the device offline and turns the status bar red.
' Header.ReadNo0 then moves to the next device, wrapping after Header.Connect_Max, and
' Monitor_Idle ends monitoring by closing the port.
Option Strict Off
Option Explicit On
Partial Public Class Comcheck

    '   データ命令送受信　定周期呼出　TimerSet 100ms　毎　Call
    '   Sdt.RDWR　書き込み、読込の設定
    '   Sdt.Sub　書き込む時の小命令　不要な時""
    '   Sdt.Code　単位コード
    '   Sdt.Command　書き込みコマンド　"3000" 
    '   Sdt.DataS　 書き込むデータ文字列 
    Public Sub ComRD()

        ' レスポンス受信完了待ち

        If Var_declare.response_wait = True Then
            ' Returning here keeps a tick from clearing the port buffers or sending while
            ' SendDTComRD still has a request in flight.
            Exit Sub
        End If

        '初期設定
        If Header.Monitor_Sflg = False Then
            ' On the first call only, the sweep starts at device 0; Monitor_Sflg stays set, so
            ' later calls keep the current position.
            Header.ReadNo0 = 0
            Header.Monitor_Sflg = True  '見積用
        End If

        ' Item numbers used by the rotation below; Static keeps the array across calls.
        Static Kmk() As Int16 = {75, 103, 120, 139}
        ' Set when an item-103 poll is replaced by the 18-word block read, so the reply parser
        ' below treats the reply like item 120.
        Dim blockRead As Boolean = False

        Try

            '-------------------------------------------------
            Dim i As Integer
            Dim k As Integer
            Dim n As Int16

            ' The item changes only at the start of a sweep, so every device in one pass is read
            ' for the same item.
            If Header.ReadNo0 = 0 Then   '一台目から順番に通信する
                Threading.Interlocked.Increment(OCK.Sdt.KmkCt)
                Dim Wx As Integer
                ' CompareExchange returns the counter as it was after the increment and resets it
                ' to -1 only when it has reached 2, so Wx walks 0, 1, 2 and the next increment
                ' brings it back to 0. Example: a counter of -1 becomes 0 and selects 75, then 1
                ' selects 103, then 2 selects 120 and stores -1. While the counter stays in this
                ' range, index 3 of Kmk is not reached.
                Wx = Threading.Interlocked.CompareExchange(OCK.Sdt.KmkCt, -1, 2)

                ' icomm keeps the numeric item, which also gives the storage index icomm - 1 for
                ' single-value replies.
                Header.icomm = Kmk(Wx)
                Header.Com_Koumoku = Com_Kmk(Header.icomm)

            End If

            '読み込む時

            If Header.Connectflg(Header.ReadNo0) = False Then
                ' A device that is not yet connected gets one try instead of two, so an absent
                ' unit costs less time in the sweep.
                OCK.Sdt.Retry = 1
            Else
                OCK.Sdt.Retry = 2
            End If

            Try
                ' Both buffers are emptied so that leftovers from the previous device cannot be
                ' read as this reply.
                BCSPort.RecvBufClear()
                BCSPort.SendBufClear()
                BCSPort.EventsCheck = False
                'SEND
                OCK.Sdt.strAdr = Chr(32 + Header.ReadNo0)

                ' Item 120 is the block read: 18 words (hex 0012) and 36 bytes (hex 24) are
                ' requested in one exchange.
                If Header.Com_Koumoku = Com_Kmk(120) Then
                    ' TEMP,SV2,SV3,SV4読込

                    If BCSPort.TimeOut < 800 Then   'タイムアウトの比較
                        ' A timeout below 800 is replaced by the configured port timeout before
                        ' the larger block transfer; a value of 800 or more is left as it is.
                        BCSPort.TimeOut = Var_declare.PortPr.TimeOut
                    End If

                    ' The command code depends on the protocol: "$" for _Proly1 and "03" for both
                    ' DTCom variants, while case 1 sends no request.
                    Select Case BCSPort.SelectProtocol
                        Case DorreZo.ProtStat._Proly1
                            OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "$", Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                      , Right("0000" & Hex(18), 4), Right("00" & Hex(36), 2))
                        Case 1

                        Case DorreZo.ProtStat._DTComOLD
                            OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "03", Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                      , Right("0000" & Hex(18), 4), Right("00" & Hex(36), 2))

                        Case DorreZo.ProtStat._DTCom
                            OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "03", Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                      , Right("0000" & Hex(18), 4), Right("00" & Hex(36), 2))

                    End Select

                Else
                    OCK.Sdt.strCommand.Read = " "
                    ' Item 103 is read on its own only when values 101 and 138 of this device are
                    ' both 1; otherwise this slot is used for the block read.
                    If Header.Com_Koumoku = Com_Kmk(103) Then
                        '<START/STOP>=ON and DEVIATION ALARM ON Then SV2   SV2を読込む
                        If DataRD(Header.ReadNo0, 101) = 1 _
                       AndAlso DataRD(Header.ReadNo0, 138) = 1 Then
                            BCSPort.TimeOut = Var_declare.PortPr.TimeOut
                            OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                   , OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)

                        Else
                            '以外TEMP,SV2,SV3,SV4を読込

                            If BCSPort.TimeOut < 800 Then   'タイムアウトの比較
                                BCSPort.TimeOut = Var_declare.PortPr.TimeOut
                            End If

                            ' icomm and Com_Koumoku are switched to 120 just for this request, so
                            ' SendDTComRD sends the block item.
                            Header.icomm = 120
                            Header.Com_Koumoku = Com_Kmk(Header.icomm)
                            Select Case BCSPort.SelectProtocol
                                'TEMP,SV2,SV3,SV4

                                Case DorreZo.ProtStat._Proly1  'Protocolコマンド

                                    OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "$", Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                              , Right("0000" & Hex(18), 4), Right("00" & Hex(36), 2))
                                Case 1  'Default

                                Case DorreZo.ProtStat._DTComOLD, DorreZo.ProtStat._DTCom
                                    OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, "03", Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                              , Right("0000" & Hex(18), 4), Right("00" & Hex(36), 2))
                            End Select

                            ' Restored for the rest of the sweep; blockRead has the reply below
                            ' handled as the 18-word block.
                            Header.icomm = 103
                            Header.Com_Koumoku = Com_Kmk(Header.icomm)
                            blockRead = True
                        End If
                    Else

                        BCSPort.TimeOut = Var_declare.PortPr.TimeOut
                        ' Every other item is read as a single value with the data and byte counts
                        ' held in OCK.Sdt.
                        OCK.strRecv = SendDTComRD(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, Header.Com_Koumoku, "", OCK.Sdt.Retry _
                                                 , OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                    End If


                End If

                '読込応答

                OCK.GetOK = ComErrMk(OCK.strRecv)

                ' While MainDisp.comTimerFlag is set, the reply is dropped and ReadNo0 is not
                ' advanced, so the same device is polled again on the next run.
                If MainDisp.comTimerFlag = True Then
                    Exit Sub

                End If

                If OCK.GetOK = Var_declare.Ecst._OK Then

                    chartConnect(Header.ReadNo0) = True
                    ' The rest runs only on the change from disconnected to connected, so a device
                    ' that keeps answering does not restart the one-time channel read.
                    If Not Header.Connectflg(Header.ReadNo0) Then
                        Header.Connectflg(Header.ReadNo0) = True
                        '接続後、初回起動時のフラグONでプログラムの１台目から順番に
                        ' CT1,CT2を読込む

                        If Not Header.kidou1kai(Header.ReadNo0) Then
                            '初回処理日時の読込みフラグ
                            Header.kidou1kai(Header.ReadNo0) = True

                            If Header.Copytflg(Header.ReadNo0) _
                               Or Header.LoadflgCH(Header.ReadNo0) Then
                                Header.notread = True
                            Else
                                Header.notread = False
                            End If

                            ' CommState DOREAD1CH, MonStat bit 16 and MonStat2 bit 64 pass the
                            ' newly connected device, recorded in nTargetEqNo, on to the one-time
                            ' channel read.
                            CommState = (Var_declare.CState.DOREAD1CH)
                            MonStat = MonStat Or 16  'CH Monitor
                            MonStat2 = MonStat2 Or 64
                            '台数設定レベルなら画面に表示
                            Header.nTargetEqNo = Header.ReadNo0

                        End If

                    End If
                End If

                ' A non-response is handled here in full and returns early, so the parser after
                ' this Try never sees it; other non-OK codes fall through to that parser.
                If OCK.GetOK = Ecst._NonRespon Then
                    kihenkoukmk_readflg = False   '恒温槽対応項目設定用
                    onlining_error(Header.ReadNo0) = True
                    Header.Connectflg(Header.ReadNo0) = False
                    download_flag(Header.ReadNo0) = True

                    MainDisp.ToolStripStateMsg.BackColor = Color.Red
                    MainDisp.ToolStripStateMsg.Text = My.Resources.msgbox024

                    MainDisp.ToolStripStateCom.Text = "NG"
                    MainDisp.ToolStripStateCom.BackColor = Color.Red
                    If (OckStat And OcSt._KeyOk) <> 0 Then
                        'ｵﾝﾗｲﾝｽﾀｰﾄｸﾘｱ
                        OckStat = OckStat And Not (OcSt._KeyOk)
                    End If

                    If (OckStat And OcSt._Ok) <> 0 Then
                        'download中は完了となる
                        OckStat = OckStat And Not (OcSt._Ok)
                    End If
                    chartConnect(Header.ReadNo0) = False
                    ' The cursor advances even on failure, so one silent device cannot stall the
                    ' sweep; devices run from 0 through Connect_Max inclusive.
                    Header.ReadNo0 = Header.ReadNo0 + 1       '読込機器番号変更
                    If Header.ReadNo0 > Header.Connect_Max Then
                        Header.ReadNo0 = 0
                    End If
                    Exit Sub

                Else
                    If onlining_error(Header.ReadNo0) = True Then
                        onlining_error(Header.ReadNo0) = False
                    End If


                End If

            Catch ex As Exception
                ' Errors 8018 and 8021 take a shorter path: the port is flagged as failed in
                ' ComStat and MonStat2, but the device's online flags and the status bar are left
                ' unchanged.
                If Err.Number = 8018 _
                OrElse Err.Number = 8021 Then   'ｿｹｯﾄオープンなし
                    Beep()
                    ComStat = ComStat And (Not ComSt._Send)
                    ComStat = ComStat Or ComSt._SendRcvErr   'PortClose
                    MonStat2 = MonStat2 Or MnSt2._MonitorComErr   '通信monitor
                    Header.ReadNo0 = Header.ReadNo0 + 1       '読込機器番号変更
                    If Header.ReadNo0 > Header.Connect_Max Then
                        Header.ReadNo0 = 0
                    End If
                    Exit Sub
                End If

                ' Any other exception is handled like a non-response, and in addition KmkSet,
                ' shinkocheck and the _Cut bit are reset and CommState returns to DOCHECK.
                onlining_error(Header.ReadNo0) = True
                kihenkoukmk_readflg = False   '恒温槽対応項目設定用
                download_flag(Header.ReadNo0) = True

                MainDisp.ToolStripStateMsg.BackColor = Color.Red
                MainDisp.ToolStripStateMsg.Text = My.Resources.msgbox024

                MainDisp.ToolStripStateCom.Text = "NG"
                MainDisp.ToolStripStateCom.BackColor = Color.Red
                If (OckStat And OcSt._KeyOk) <> 0 Then
                    'ｵﾝﾗｲﾝｽﾀｰﾄｸﾘｱ
                    OckStat = OckStat And Not (OcSt._KeyOk)
                End If

                If (OckStat And OcSt._Ok) <> 0 Then
                    'download中は完了となる
                    OckStat = OckStat And Not (OcSt._Ok)
                End If
                KmkSet = 0
                CommState = CState.DOCHECK

                shinkocheck = 0
                ComStat = ComStat And (Not ComSt._Cut)
                Header.ReadNo0 = Header.ReadNo0 + 1       '読込機器番号変更
                If Header.ReadNo0 > Header.Connect_Max Then
                    Header.ReadNo0 = 0
                End If
                Exit Sub

            End Try


            ' The status is worked out again from the same reply, and values are stored only
            ' below.
            OCK.GetOK = ComErrMk(OCK.strRecv)
            If OCK.GetOK = Ecst._OK Then
                If Header.Com_Koumoku = Com_Kmk(120) OrElse blockRead Then
                    ' TEMP,SV2,SV3,SV4読込

                    For k = 0 To 17
                        ' Each of the 18 words is fetched by its 1-based position and read as
                        ' hexadecimal through Val("&H" ...).
                        DataRD_block_ComRD(Header.ReadNo0, k) = Val("&H" & BCSPort.GetNData(Nothing, k + 1))
                        DataKB_block_ComRD(Header.ReadNo0, k) = False
                        ' Words map into DataRD in three runs: words 0-5 go to 119-124, 7-10 to
                        ' 125-128 and 12-17 to 129-134, while words 6 and 11 stay only in the
                        ' block arrays. Example: word 9 goes to 9 + 125 - 7 = 127.
                        Select Case k
                            Case 0, 1, 2, 3, 4, 5  'TEMP,SV2,SV3,SV4,INP-B,SV-B
                                DataRD(Header.ReadNo0, k + 119) = DataRD_block_ComRD(Header.ReadNo0, k)
                                DataKB(Header.ReadNo0, k + 119) = DataKB_block_ComRD(Header.ReadNo0, k)
                            Case 7, 8, 9, 10 '6SEG SEG1,SEG2,SEG3,SEG4
                                DataRD(Header.ReadNo0, k + 125 - 7) = DataRD_block_ComRD(Header.ReadNo0, k)
                                DataKB(Header.ReadNo0, k + 125 - 7) = DataKB_block_ComRD(Header.ReadNo0, k)
                            Case 12, 13, 14, 15, 16, 17
                                DataRD(Header.ReadNo0, k + 129 - 12) = DataRD_block_ComRD(Header.ReadNo0, k)
                                DataKB(Header.ReadNo0, k + 129 - 12) = DataKB_block_ComRD(Header.ReadNo0, k)
                                ' Words 13, 14 and 15 (indexes 130, 131 and 132) are also copied
                                ' into STATUS, STATUS2 and Err_STATUS for this device.
                                Select Case k
                                    Case 13 'TEMP.DECIMAL POINT/STATUS
                                        STATUS(Header.ReadNo0) = DataRD(Header.ReadNo0, k + 129 - 12)
                                    Case 14 'ALARM OUTPUT
                                        STATUS2(Header.ReadNo0) = DataRD(Header.ReadNo0, k + 129 - 12)
                                    Case 15
                                        Err_STATUS(Header.ReadNo0) = DataRD(Header.ReadNo0, k + 129 - 12)
                                End Select
                        End Select
                    Next

                    ' Clearing bit 8 and _SendRcvErr, and zeroing USBErrCt, undoes the error marks
                    ' left by any earlier failed exchange.
                    ComStat = ComStat And Not 8
                    ComStat = ComStat And Not (ComSt._SendRcvErr)
                    MainDisp.ToolStripStateCom.Text = "OK"
                    MainDisp.ToolStripStateCom.BackColor = comOKColor

                    OCK.USBErrCt = 0
                    MonStat2 = MonStat2 And Not 2

                Else
                    ' A single value is stored one below its item number, so item 75 goes to index
                    ' 74, and its DataKB flag is cleared because the reply is good.
                    DataKB(Header.ReadNo0, Header.icomm - 1) = False
                    ComStat = ComStat And Not 8
                    ComStat = ComStat And Not (ComSt._SendRcvErr)
                    DataRD(Header.ReadNo0, Header.icomm - 1) = Val("&H" & BCSPort.GetNData(Nothing, 1))

                    MainDisp.ToolStripStateCom.Text = "OK"
                    MainDisp.ToolStripStateCom.BackColor = comOKColor

                    OCK.USBErrCt = 0   'USBRS232C用
                    MonStat2 = MonStat2 And Not 2
                End If

            Else
                If Header.Com_Koumoku = Com_Kmk(120) OrElse blockRead Then
                    ' TEMP,SV2,SV3,SV4読込
                    For i = 0 To 17
                        ' On a failed block read every word is set to Nothing and flagged in
                        ' DataKB, and all of indexes 119-134 are cleared the same way.
                        DataRD_block_ComRD(Header.ReadNo0, i) = Nothing
                        DataKB_block_ComRD(Header.ReadNo0, i) = True
                    Next
                    For n = 119 To 134 'INP-B
                        DataRD(Header.ReadNo0, n) = Nothing
                        DataKB(Header.ReadNo0, n) = True
                    Next
                    ' MonStat2 bits 2 and 4 mark the failed read; a later successful read clears
                    ' bit 2 only.
                    MonStat2 = MonStat2 Or 2
                    MonStat2 = MonStat2 Or 4
                    MainDisp.ToolStripStateCom.Text = "NG"
                    MainDisp.ToolStripStateCom.BackColor = Color.Red
                Else

                    DataKB(Header.ReadNo0, Header.icomm - 1) = True
                    DataRD(Header.ReadNo0, Header.icomm - 1) = Nothing

                    MonStat2 = MonStat2 Or 2
                    MonStat2 = MonStat2 Or 4
                    MainDisp.ToolStripStateCom.Text = "NG"
                    MainDisp.ToolStripStateCom.BackColor = Color.Red
                End If
            End If

            ' This is the normal end of one poll: the cursor steps to the next device and wraps to
            ' 0 after Connect_Max, which also brings a new item choice on the next call.
            Header.ReadNo0 = Header.ReadNo0 + 1       '読込機器番号変更
            If Header.ReadNo0 > Header.Connect_Max Then
                Header.ReadNo0 = 0
            End If

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Sends one request and returns the raw reply, or "" when the port cannot be opened, in demo
    ''' mode, or when the exchange throws.
    ''' </summary>
    Public Function SendDTComRD(ByVal sAdr As String, ByVal sSub As String, ByVal sCmd As String, ByVal sKmk As String, Optional ByVal sData As String = "" _
       , Optional ByVal Rtry As Short = 2, Optional ByVal Dtnum As String = "", Optional ByVal Bnum As String = "") As String


        Dim ReadData As String = ""

        ' lockThis serializes all exchanges so that two callers cannot interleave on the port; a
        ' Return inside the block still releases the lock.
        SyncLock (lockThis)

            ' When the Comm_ware bits equal Comm_sleep, the port is closed and reopened and the
            ' bit is recorded; if opening fails, the request is abandoned with an empty reply.
            If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then
                'open
                BCSPort.PortClose()
                If BCSPort.PortOpen Then
                    ComStat = ComStat Or E_statCOM.Comm_ware
                Else
                    ComStat = ComStat And Not (E_statCOM.Comm_ware)

                    Return ""

                End If
            End If

            BCSPort.RecvBufClear()
            BCSPort.SendBufClear()
            BCSPort.EventsCheck = False

            Try
                ' response_wait makes ComRD return at once on timer ticks that arrive during the
                ' exchange, and the Finally clears it on every exit path.
                response_wait = True
                ' In demo mode no request is sent and ReadData stays empty.
                If Not Header.Demo_Flg Then

                    ReadData = BCSPort.RWcomm(sAdr, sSub, sCmd, sKmk, sData, Rtry, Dtnum, Bnum)

                End If

            Catch ex As Exception

                response_wait = False
                ' The error is shown to the user before the empty reply is returned.
                CommErrorShow()
                Return ""

            Finally

                response_wait = False

            End Try
        End SyncLock

        Return ReadData

    End Function


    ''' <summary>
    ''' Ends monitoring: clears the read and online flags, closes the port when ComportChk1 passes
    ''' and the port is open, clears MonStat bit 8 and sets bit 1024, then shows a modal notice that
    ''' blocks the caller until it is dismissed.
    ''' </summary>
    Public Sub Monitor_Idle()

        kihenkoukmk_readflg = False  'モニター開始　通信起動　変更
        doonline_flg = False

        If Header.Comchk.ComportChk1() Then

            If BCSPort.PortOpen Then
                BCSPort.PortClose()
                ' ComStat bit 1 is cleared together with closing the port.
                ComStat = ComStat And Not 1
            End If

        End If

        MonStat = MonStat And Not 8
        MonStat = MonStat Or 1024

        MsgBox(My.Resources.msgbox029, vbExclamation, My.Resources.msg000)

    End Sub

End Class
