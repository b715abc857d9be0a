' Reads every setting of one unit from the instrument over the serial port in fourteen fixed
' blocks, then spreads the values into the per-item tables. alldataread_block steps the
' class-level count_block from 0 to 13 and sends one read request per block. Each returned word is
' stored as a number in DataRD_block, with a matching flag in DataKB_block, at a fixed offset.
' copyblocktodataRD and copyblocktodataRD_copy then use the hex address held in Com_Kmk to move
' each item from that block layout into DataRD/DataKB or into the staging tables
' DataRD_copy/DataKB_copy. The copy0 to copy3 routines move whole item rows between units and
' between the live and staging tables.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class Comcheck

    ''' <summary>
    ''' Raised after each block with the unit number (or 0 when SenserChg is set) and the number of
    ''' blocks finished, so a listener can drive a progress display; the exception path raises it
    ''' with 14 to signal completion.
    ''' </summary>
    Public Event AllRdPrg As AllRdPrgEventHandler

    '====================================================================
    ' 機能      :全データロード(ユニット)
    ' 返り値    :なし
    ' 機能説明  : 
    ' 備考      :
    '       (ブロック単位)
    '----------------------------------------------------- 2010.10.18 ----
    Public Sub alldataread_block(ByVal ii As Short)
        ' Reads all fourteen blocks for unit ii in one call. The block position lives in the
        ' class-level count_block, and every way out of this method resets it to 0, so the next
        ' call starts again at block 0.
        Dim i As Integer
        Dim j As Integer
        ' Number of words requested for the current block; the byte count sent with the request is
        ' twice this.
        Dim Wdatacnt As Short '転送回数
        ' First slot in DataRD_block for the current block; the block fills adjustk to adjustk +
        ' Wdatacnt - 1.
        Dim adjustk As Integer
        ' Com_Kmk indices of the single-word items read in blocks 5 to 13; block 5 uses entry 0
        ' (index 102) and block 13 uses entry 8 (index 47).
        Dim Com_List_Addr() As Short = New Short() {102, 88, 139, 119, 107, 103, 33, 108, 47}

        '通信中に割り込まれないようにする
        '------------------------------------------------------------------------------
        Do
            ' Pumps the message loop until Com_Endflg clears, so this read does not start while
            ' another exchange is still running; the window stays responsive meanwhile.
            System.Windows.Forms.Application.DoEvents()
        Loop While Com_Endflg

        Try
            Do While True
                '-------------------------**
                ' [0]:データチェック項目(0020H) + [1]:データ領域(0020H)
                '    :積算1+ 積算2        + 積算3        +増幅器ガインCH1 + 増幅器ガインCH2
                '    :以降はメモリー出力選択から取込
                '    :増幅器ガインCH3  +1/V*100      +微分幅(点数)    +メモリー出力選択
                '--------------------------------------------------**
                If count_block >= 15 Then  '送信終了
                    ' A position of 15 or more is treated as already finished and only resets the
                    ' counter.
                    count_block = 0
                    Exit Sub
                End If

                ' Chooses the read command by protocol. Only Proly1 uses a different command
                ' character for blocks 0 to 4 and for blocks 5 to 13; the two other named
                ' protocols send "03" for every block.
                Select Case count_block
                    Case 0 To 4
                        Select Case BCSPort.SelectProtocol
                            Case Is = DorreZo.ProtStat._Proly1
                                OCK.Sdt.strCommand.Read = "$"
                            Case Is = DorreZo.ProtStat._DTComOLD
                                OCK.Sdt.strCommand.Read = "03"
                            Case Is = DorreZo.ProtStat._DTCom
                                OCK.Sdt.strCommand.Read = "03"   'MODBUS
                            Case Is = 1
                        End Select

                    Case 5 To 13
                        Select Case BCSPort.SelectProtocol
                            Case Is = DorreZo.ProtStat._Proly1
                                OCK.Sdt.strCommand.Read = " "
                            Case Is = DorreZo.ProtStat._DTComOLD
                                OCK.Sdt.strCommand.Read = "03"
                            Case Is = DorreZo.ProtStat._DTCom
                                OCK.Sdt.strCommand.Read = "03"   'MODBUS
                            Case Is = 4
                        End Select
                End Select

                ' Sets the start item, the word count and the hex-encoded counts. For example,
                ' block 1 asks for 60 words, sent as "003C", and 120 bytes, sent as "78".
                Select Case count_block
                    Case Is = 0         '0020=補正項目数
                        OCK.Sdt.strKoumoku = "0001"
                        Wdatacnt = 43
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(43), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(86), 2)
                    Case Is = 1         '0021=積算1
                        OCK.Sdt.strKoumoku = VB.Right("0000" & Com_Kmk(34), 4)
                        Wdatacnt = 60
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(60), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(120), 2)
                    Case Is = 2         '0073=増幅器ガインCH1
                        OCK.Sdt.strKoumoku = VB.Right("0000" & Com_Kmk(115), 4)
                        Wdatacnt = 3
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(3), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(6), 2)
                    Case Is = 3         '0078=TPb
                        OCK.Sdt.strKoumoku = VB.Right("0000" & Com_Kmk(120), 4)
                        Wdatacnt = 20
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(20), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(40), 2)
                    Case Is = 4         '0006=ブロック１
                        OCK.Sdt.strKoumoku = VB.Right("0000" & Com_Kmk(6), 4)
                        Wdatacnt = 27
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(27), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(54), 2)
                    Case 5 To 13        '積算5パターン分
                        ' Each of blocks 5 to 13 reads one word at the item
                        ' Com_Kmk(Com_List_Addr(count_block - 5)); block 7, for example, uses
                        ' Com_Kmk(139).
                        OCK.Sdt.strKoumoku = VB.Right("0000" & Com_Kmk(Com_List_Addr(count_block - 5)), 4)
                        Wdatacnt = 1
                        OCK.Sdt.strDatanum = VB.Right("0000" & Hex(1), 4)
                        OCK.Sdt.strBytenum = VB.Right("00" & Hex(2), 2)
                End Select

                '----------------------------------------------------------------------------------------
                'データ送信(受信に失敗した場合 自動的にRetry+1回送信されます)
                'strAdr      ：機器のアドレスを設定
                'strSub      ：処理内容を設定
                'strCommand  ：コマンド　で設定
                'strKoumoku  ：項目
                'strSend     ：送信データ（ＷＲＩＴＥデータ）
                'Retry       ：リトライ回数（例　１回の場合通信に失敗した場合 自動的に2回送信が行われます）
                'strDateNum  : データ数
                'strByteNum  : Byte数
                '-------------------------------**
                'データ送信・受信
                '---------------------------**
                If BCSPort.TimeOut < 800 Then
                    ' A port timeout below 800 is put back to the default from PortPr before
                    ' sending.
                    BCSPort.TimeOut = PortPr.TimeOut
                End If
                Sleep_Run(1)
                ' The address character is Chr(32 + ii); unit 1 goes out as Chr(33).
                OCK.Sdt.strAdr = Chr(32 + ii)
                ' In demo mode nothing is sent and GetOK keeps its previous value, so the checks
                ' below act on that earlier result.
                If Demo_Flg = False Then '通信(ON/OFF)
                    OCK.Sdt.strRecv = SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                    OCK.Sdt.GetOK = ComErrMk(OCK.Sdt.strRecv)
                End If

                ' No response aborts the whole load: the timeout is restored, loading_error is set
                ' and the user is told. With MonStat bit &H10 set, the wait dialog closes and the
                ' loop is left. Otherwise OckStat bit &H40 is cleared, the unit is sent back to
                ' initialisation and the method returns at once.
                If OCK.Sdt.GetOK = Ecst._NonRespon Then
                    BCSPort.TimeOut = PortPr.TimeOut
                    count_block = 0
                    loading_error = True
                    MsgBox(My.Resources.msgbox058 & vbNewLine & My.Resources.msgbox059, MsgBoxStyle.OkCancel, My.Resources.msg000)  'ロード中
                    If (MonStat And &H10) = &H10 Then
                        Sleep_Run(30)
                        Subdisp_Wait.Close()
                        Subdisp_Wait.WaitBar.Maximum = 138
                        MainDisp.Enabled = True
                        count_block = 0
                        MainDisp.Refresh()
                    Else
                        Subdisp_Wait.Close()
                        MainDisp.Enabled = True
                        If (OckStat And &H40) <> 0 Then
                            OckStat = OckStat And &HFFFFFFBF
                        End If
                        shokichi_flg = True
                        CommState = CState.DOINIT
                        If (MonStat And &H8) = &H8 Then
                            onoffenable_flg = False
                        Else
                            onoffenable_flg = False
                        End If
                        Exit Sub
                    End If
                    'Break出来ない理由は抜けた場合後々問題になるので抜けさせない。
                    'break出れないとメッセージボックスが何度も表示される。。でしたので変更。
                    Exit Do
                End If


                ' Offsets pack the blocks into DataRD_block as 0 to 42, 43 to 102, 103 to 105, 106
                ' to 125 and 127 to 153, then one slot each from 155 to 163; block 13, for
                ' example, lands at 155 + 8 = 163.
                Select Case count_block
                    Case 0      '0020
                        adjustk = 0
                    Case 1      '0021
                        adjustk = 43
                    Case 2      '0073
                        adjustk = 103
                    Case 3      '0078
                        adjustk = 106
                    Case 4      '[6]
                        adjustk = 127
                    Case 5 To 13            '積算5パターン [7]〜[20]
                        adjustk = 155 + (count_block - 5)
                End Select
                If OCK.Sdt.GetOK = Ecst._OK Then
                    For j = 0 To Wdatacnt - 1
                        ' Each returned word is hex text; prefixing "&H" lets Val turn it into a
                        ' number, so "001E" becomes 30. The slot's DataKB_block flag is cleared to
                        ' False.
                        DataRD_block(ii, adjustk + j) = Val("&H" + BCSPort.GetNData(Nothing, j + 1))
                        DataKB_block(ii, (adjustk + j)) = False
                    Next

                    ' The status bar shows OK after every block that succeeds.
                    MainDisp.ToolStripStateCom.Text = "OK" 'コメント"通信OK"
                    MainDisp.ToolStripStateCom.BackColor = comOKColor
                Else
                    ' On failure every slot of this block is flagged True in DataKB_block, and the
                    ' values already in DataRD_block are left as they were.
                    For i = 0 To Wdatacnt - 1
                        DataKB_block(ii, (adjustk + i)) = True
                    Next
                    ' For block 2 the NG indicator appears only when DataRD(ii, 134) holds a
                    ' number above 3. Text there that CDbl cannot convert throws and ends in the
                    ' Catch below. Any other failed block shows NG unconditionally.
                    If count_block = 2 Then
                        If DataRD(ii, 134) <> "" Then
                            If CDbl(DataRD(ii, 134)) > 3 Then
                                MainDisp.ToolStripStateCom.Text = "NG" 'コメント"通信NG"
                                MainDisp.ToolStripStateCom.BackColor = Color.Red
                            End If
                        End If
                    Else
                        MainDisp.ToolStripStateCom.Text = "NG" 'コメント"通信NG"
                        MainDisp.ToolStripStateCom.BackColor = Color.Red
                    End If
                End If
                '
                count_block = count_block + 1
                ' The position is advanced before the event, so listeners receive the number of
                ' blocks done, from 1 to 14.
                If SenserChg = False Then
                    RaiseEvent AllRdPrg(ii, count_block)
                Else
                    RaiseEvent AllRdPrg(0, count_block)
                End If
                ' The loop is left after block 13, so fourteen blocks are read in total; the
                ' counter is then cleared.
                If count_block = 14 Then Exit Do
            Loop
            count_block = 0
        Catch ex As Exception
            ' Any exception ends the load. Progress is reported as complete (14) and the message
            ' is shown. ComStat bit 0, MonStat bit &H20 and RunStat bit &H100 are cleared. The
            ' protocol is refreshed for the unit, the timeout is restored and the state machine
            ' goes back to checking.
            RaiseEvent AllRdPrg(ii, 14)
            MsgBox(ex.Message)
            ComStat = ComStat And &HFFFFFFFE   '通信終了
            MonStat = MonStat And &HFFFFFFDF
            RunStat = RunStat And &HFFFFFEFF    '2011.02.05
            Count = 0
            count_block = 0
            Protocol_Update1(ii)
            BCSPort.TimeOut = PortPr.TimeOut    'COMポートタイミング・タイムアウト=1.0秒
            CommState = CState.DOCHECK  'チェック
            shinkocheck = 0
        End Try
    End Sub

    '====================================================================
    ' 機能      :辞書データへ移動
    ' 返り値    :なし
    ' 機能説明  : 
    ' 備考      : 
    '       (ブロック単位)
    '----------------------------------------------------- 2010.10.22 ----
    Public Sub copyblocktodataRD(ByVal iNo As Short)
        ' Item i takes its address from Com_Kmk(i + 1) read as hex and copies the value and flag
        ' from the block slot for that address. Addresses 1 to 7, 11 to 21, 28 to 33 and 36 to 43
        ' map to slot address - 1. Addresses 60 to 96 and 109 to 119 map to address - 17. The
        ' ranges 141 to 143, 256 to 275, 4096 to 4122 and 224 to 232 start at slots 103, 106, 127
        ' and 155. An item whose address is in none of these ranges keeps its old DataRD value.
        Dim i As Integer
        Dim j As Short

        'ブロックデータの順番合わせ
        '----------------------------
        For i = 0 To (AdrNo_all - 1)
            'アドレス合わせ 
            '---------------------
            j = Convert.ToInt32(Com_Kmk(i + 1), 16)     'ブロックデータ[i]のアドレスを取出

            Select Case Convert.ToInt32(Com_Kmk(i + 1), 16)
            'サブアドレス
                Case 1 To 7
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 11 To 21
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 28 To 33
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 36 To 43
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 60 To 96 '2010.08.20 '60-->0020
                    ' For example, address &H3C (60) reads slot 43, the first word of block 1, and
                    ' &H77 (119) reads slot 102, its last.
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)  ' '0020-->0
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                Case 109 To 119 '2010.08.21
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                Case 141 To 143
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 141 + 103)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 141 + 103)
                Case 256 To 275
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 256 + 106)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 256 + 106)
                Case 4096 To 4122
                    ' For example, address &H1000 (4096) reads slot 127, the first word of block
                    ' 4, and &H101A (4122) reads slot 153, its last.
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 4096 + 127)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 4096 + 127)
                Case 224 To 232
                    DataRD(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 224 + 155)
                    DataKB(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 224 + 155)
            End Select

            ' Selected items are also mirrored into per-unit status arrays, taking the value just
            ' placed in DataRD in this same pass.
            If i = 130 Then
                STATUS(iNo) = DataRD(iNo, i) 'STATUS
            ElseIf i = 131 Then
                STATUS2(iNo) = DataRD(iNo, i)  'STATUS2
            ElseIf i = 132 Then
                Err_STATUS(iNo) = DataRD(iNo, i)  'Err_STATUS
            ElseIf i = 135 Then
                OPUSENew(iNo) = DataRD(iNo, i)  'OPUSE
            ElseIf i = 136 Then
                SETTYPENew(iNo) = DataRD(iNo, i)   'SETTYPE
                '2.0.0.8追加
            ElseIf i = 140 Then
                ' When copy1 is set, item 140 is overwritten with the same item of the unit in the
                ' class-level _nSourceEqNo, replacing the value just read.
                If (copy1 = True) Then DataRD(iNo, i) = DataRD(_nSourceEqNo, i)
            End If

        Next i

    End Sub

    ''' <summary>
    ''' Uses the same address-to-slot mapping as copyblocktodataRD, but the values land in the
    ''' staging tables DataRD_copy and DataKB_copy and DataRD is untouched. The status arrays are
    ''' still updated from the staged values, and item 140 gets no special handling.
    ''' </summary>
    Public Sub copyblocktodataRD_copy(ByVal iNo As Short)
        Dim i As Integer
        Dim j As Short

        'ブロックデータの順番合わせ
        '----------------------------
        For i = 0 To (AdrNo_all - 1)
            'アドレス合わせ 
            '---------------------
            j = Convert.ToInt32(Com_Kmk(i + 1), 16)     'ブロックデータ[i]のアドレスを取出

            Select Case Convert.ToInt32(Com_Kmk(i + 1), 16)
                'サブアドレス
                Case 1 To 7
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 11 To 21
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 28 To 33
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 36 To 43
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 1)
                Case 60 To 96 '2010.08.20 '60-->0020
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)  ' '0020-->0
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                Case 109 To 119 '2010.08.21
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 60 + 43)
                Case 141 To 143
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 141 + 103)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 141 + 103)
                Case 256 To 275
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 256 + 106)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 256 + 106)
                Case 4096 To 4122
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 4096 + 127)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 4096 + 127)
                Case 224 To 232
                    DataRD_copy(iNo, i) = DataRD_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 224 + 155)
                    DataKB_copy(iNo, i) = DataKB_block(iNo, Convert.ToInt32(Com_Kmk(i + 1), 16) - 224 + 155)
            End Select

            If i = 130 Then
                STATUS(iNo) = DataRD_copy(iNo, i) 'STATUS
            ElseIf i = 131 Then
                STATUS2(iNo) = DataRD_copy(iNo, i)  'STATUS2
            ElseIf i = 132 Then
                Err_STATUS(iNo) = DataRD_copy(iNo, i)  'Err_STATUS
            ElseIf i = 135 Then
                OPUSENew(iNo) = DataRD_copy(iNo, i)  'OPUSE
            ElseIf i = 136 Then
                SETTYPENew(iNo) = DataRD_copy(iNo, i)   'SETTYPE
            End If

        Next i
    End Sub

    ''' <summary>
    ''' Stages the live row of unit _nSourceEqNo into the copy row of nTargetEqNo. The listed
    ''' indices, including the status items 130, 131, 132, 135 and 136, are skipped, so the target
    ''' keeps its own values there.
    ''' </summary>
    Public Sub copyblocktodataRD_copy0(ByVal _nSourceEqNo As Short, ByVal nTargetEqNo As Short)
        Dim i As Integer

        'ブロックデータの順番合わせ
        '----------------------------
        For i = 0 To (AdrNo_all - 1)
            Select Case i
                Case 130, 131, 132, 135, 136, 119, 122, 120, 121, 127, 128, 124
                Case Else
                    DataRD_copy(nTargetEqNo, i) = DataRD(_nSourceEqNo, i)
                    DataKB_copy(nTargetEqNo, i) = DataKB(_nSourceEqNo, i)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Works like copy0, but it skips 129 and 134 where copy0 skips 132 and 136. The source row
    ''' comes from the staging tables when the source unit has LoadflgCH or Copytflg set, and from
    ''' its live row otherwise.
    ''' </summary>
    Public Sub copyblocktodataRD_copy1(ByVal _nSourceEqNo As Short, ByVal nTargetEqNo As Short)
        Dim i As Integer

        'ブロックデータの順番合わせ
        '----------------------------
        For i = 0 To (AdrNo_all - 1)
            Select Case i
                Case 129, 130, 131, 134, 135, 119, 122, 120, 121, 127, 128, 124
                Case Else
                    ' Or evaluates both flags; either one being True is enough to take the staged
                    ' copy of the source.
                    If LoadflgCH(_nSourceEqNo) = True Or Copytflg(_nSourceEqNo) = True Then
                        DataRD_copy(nTargetEqNo, i) = DataRD_copy(_nSourceEqNo, i)
                        DataKB_copy(nTargetEqNo, i) = DataKB_copy(_nSourceEqNo, i)
                    Else
                        DataRD_copy(nTargetEqNo, i) = DataRD(_nSourceEqNo, i)
                        DataKB_copy(nTargetEqNo, i) = DataKB(_nSourceEqNo, i)
                    End If
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Copies the whole live row of one unit onto another with no exclusions. Any exception is
    ''' swallowed, so a failure part-way leaves the earlier items copied and the rest unchanged.
    ''' </summary>
    Public Sub copyblocktodataRD_copy2(ByVal _nSourceEqNo As Short, ByVal nTargetEqNo As Short)
        Dim i As Integer
        Try
            'ブロックデータの順番合わせ
            '----------------------------
            For i = 0 To (AdrNo_all - 1)
                DataRD(nTargetEqNo, i) = DataRD(_nSourceEqNo, i)
                DataKB(nTargetEqNo, i) = DataKB(_nSourceEqNo, i)
            Next i
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the staged row of nTargetEqNo back into its live DataRD/DataKB, overwriting every item
    ''' including the ones the copy routines skipped. Errors are swallowed as in copy2.
    ''' </summary>
    Public Sub copyblocktodataRD_copy3(ByVal nTargetEqNo As Short)
        Dim i As Integer
        Try
            'ブロックデータの順番合わせ
            '----------------------------
            For i = 0 To (AdrNo_all - 1)
                DataRD(nTargetEqNo, i) = DataRD_copy(nTargetEqNo, i)
                DataKB(nTargetEqNo, i) = DataKB_copy(nTargetEqNo, i)
            Next i
        Catch ex As Exception
        End Try
    End Sub

End Class
