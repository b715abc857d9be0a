' Reads single items from numbered units over a serial link and stores them in the shared DataRD
' table, along with a per-cell failure flag in DataKB and error bits in ComStat. It also drives
' the wait and copy progress bars, checks whether a unit is busy before an operation, checks that
' the chosen COM port exists, shows the current port settings on the main screen, and saves those
' settings. OneKmkRD sets OCK.Sdt.strAdr, and OneKmkRD_changedkmk and OckByzyChk reuse it. Status
' values that OneKmkRD reads are what OckByzyChk later tests.
Option Strict Off
Option Explicit On
Imports System.IO.Ports

Partial Public Class Comcheck
#Region "１機器読込み処理(１つのユニットを読む)"
    Friend Sub OneKmkRD(ByVal iNo As Short, ByVal ikmk1 As Short)
        ' The item code comes from the Com_Kmk lookup. The result is stored in column ikmk1 - 1,
        ' so item 1 goes to column 0 and item &H83 (131) to column 130.
        OCK.Sdt.strKoumoku = Com_Kmk(ikmk1)
        Try
            Sleep_Run(1)
            ' The unit number is offset from the space character, so iNo = 1 is sent as Chr(33),
            ' "!".
            OCK.Sdt.strAdr = Chr(32 + iNo)
            If Demo_Flg = False Then
                OCK.strRecv = Comchk.SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
            End If

        Catch ex As Exception
            ' If the send throws, the error is shown and the method leaves before DataRD, DataKB
            ' or ComStat are touched.
            Call CommErrorShow()
            Exit Sub
        End Try
        ' In demo mode nothing is sent, so ComErrMk judges whatever OCK.strRecv already holds.
        OCK.GetOK = CType(ComErrMk(OCK.strRecv), Ecst)
        If OCK.GetOK = Ecst._OK Then
            ' The reply field is parsed as hexadecimal and stored as decimal text. For example,
            ' "1A" becomes "26".
            DataRD(iNo, ikmk1 - 1) = CStr(Val("&H" & BCSPort.GetNData(, 1)))
            DataKB(iNo, ikmk1 - 1) = False
            ' Status items are also copied into their per-unit arrays. The numbered items mirror
            ' their value into linked columns so that paired settings read the same: column 0 with
            ' 1 and 5, column 2 with 8, column 3 with 11, and column 4 with 14.
            Select Case ikmk1
                Case &H83 : STATUS(iNo) = CShort(DataRD(iNo, ikmk1 - 1))
                Case &H84 : STATUS2(iNo) = CShort(DataRD(iNo, ikmk1 - 1))
                Case &H85 : Err_STATUS(iNo) = CShort(DataRD(iNo, ikmk1 - 1))
                Case &H88 : OPUSENew(iNo) = CShort(DataRD(iNo, ikmk1 - 1))
                Case &H89 : SETTYPENew(iNo) = CShort(DataRD(iNo, ikmk1 - 1))
                    '昨日　追加(3/4)
                Case 1
                    DataRD(iNo, 1) = DataRD(iNo, 0)
                    DataRD(iNo, 5) = DataRD(iNo, 0)
                Case 2
                    DataRD(iNo, 0) = DataRD(iNo, 1) '切替偏差 入力 2.6.16
                    DataRD(iNo, 5) = DataRD(iNo, 1) 'CT2 入力 15.10.28
                Case 3 : DataRD(iNo, 8) = DataRD(iNo, 2)
                Case 4 : DataRD(iNo, 11) = DataRD(iNo, 3)
                Case 5 : DataRD(iNo, 14) = DataRD(iNo, 4)
                Case 6
                    DataRD(iNo, 0) = DataRD(iNo, 5) 'PVOs skei 15.10.28
                    DataRD(iNo, 1) = DataRD(iNo, 5) 'CT1
                Case 9
                    DataRD(iNo, 2) = DataRD(iNo, 8)
                Case 12
                    DataRD(iNo, 3) = DataRD(iNo, 11)
                Case 15
                    DataRD(iNo, 4) = DataRD(iNo, 14)
                    '昨日　追加(3/4)
            End Select
        Else  'OCK.GetOK <> Ecst._OK  'ERR
            ' Failure only sets flags. ComStat is ORed, so CST_ERRB6 stays set until other code
            ' clears it.
            DataKB(iNo, ikmk1 - 1) = True
            ComStat = ComStat Or CST_ERRB6
        End If
    End Sub
    ''' <summary>
    ''' Reads the fixed item "010C" for unit ReadNo1, using whatever address OCK.Sdt.strAdr last
    ''' held. kihenkoukmk_readflg is true only for the duration of the read and is cleared on both
    ''' the error path and the normal path.
    ''' </summary>
    Friend Sub OneKmkRD_changedkmk(ByVal ikmk22 As Short)
        kihenkoukmk_readflg = True
        Try
            Sleep_Run(1)
            If Demo_Flg = False Then
                OCK.strRecv = Comchk.SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, "010C", "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
            End If
        Catch ex As Exception
            Call CommErrorShow()
            kihenkoukmk_readflg = False
            Exit Sub
        End Try
        OCK.GetOK = CType(ComErrMk(OCK.strRecv), Ecst)
        If OCK.GetOK = Ecst._OK Then
            ' The result goes in column ikmk22 - 1 of row ReadNo1, parsed from hex in the same way
            ' as in OneKmkRD.
            DataRD(ReadNo1, ikmk22 - 1) = CStr(Val("&H" & BCSPort.GetNData(, 1)))
            DataKB(ReadNo1, ikmk22 - 1) = False
        Else  'OCK.GetOK <> Ecst._OK  'エラー
            DataKB(ReadNo1, ikmk22 - 1) = True
            ComStat = ComStat Or CST_ERRB6
        End If
        kihenkoukmk_readflg = False
    End Sub
#End Region

#Region "全機器読込み処理(デバイスすべてを読む)"
    ''' <summary>
    ''' Handles AllRdPrg. And binds tighter than Or here, so the bar shows cProgress alone for a
    ''' single unit or when MonStat2 bit 64 or MonStat bit 16 is set. Otherwise each unit i gets a
    ''' 14-step band, so i = 2 with cProgress = 5 shows 33.
    ''' </summary>
    Friend Sub AllRDPrg_Show(ByVal i As Short, ByVal cProgress As Short) Handles Me.AllRdPrg
        Try
            If PortPr.MaxNo = 1 Or MonStat2 And 64 Or MonStat And 16 Then
                Subdisp_Wait.WaitBar.Value = cProgress
            Else
                Subdisp_Wait.WaitBar.Value = 14 * i + cProgress
            End If
            Subdisp_Wait.WaitBar.Refresh()

            ' During a copy, MonStat bit 16 or bit 32 mirrors progress onto the copy form, and
            ' RunStat bit 256 forces that bar to 0. Any exception is swallowed, including a value
            ' outside a bar's range.
            If copy1 = True Then
                If (MonStat And 16) Then
                    If (RunStat And 256) Then
                        formSubDisp_Copy.pgrProcess.Value = 0
                    Else
                        formSubDisp_Copy.pgrProcess.Value = cProgress
                    End If
                    formSubDisp_Copy.pgrProcess.Refresh()
                End If
                If (MonStat And 32) Then
                    If (RunStat And 256) Then
                        formSubDisp_Copy.pgrProcess.Value = 0
                    Else
                        formSubDisp_Copy.pgrProcess.Value = cProgress
                    End If
                    formSubDisp_Copy.pgrProcess.Refresh()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "2010.09.01 他社ロケットチェック機能追加処理"
    ''' <summary>
    ''' Returns True when the unit must not be operated on, after showing a message and beeping.
    ''' Returns False otherwise. Exceptions from SendDT are not caught here.
    ''' </summary>
    Friend Function OckByzyChk() As Boolean
        Sleep_Run(1)
        ' MonStat bit 16 is set only around the status read. While it is set, AllRDPrg_Show uses
        ' the progress value without the per-unit offset.
        MonStat = MonStat Or 16
        OCK.Sdt.strKoumoku = Com_Kmk(&H83)
        If Demo_Flg = False Then
            OCK.strRecv = SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
        End If
        OCK.GetOK = CType(ComErrMk(OCK.strRecv), Ecst)
        If OCK.GetOK = Ecst._OK Then
            ' Column 130 is the same cell that OneKmkRD uses for item &H83. If the read fails,
            ' STATUS keeps its previous value for the test below.
            DataRD(ReadNo1, 130) = CStr(Val("&H" & BCSPort.GetNData(, 1)))
            STATUS(ReadNo1) = CShort(DataRD(ReadNo1, 130))
        End If
        MonStat = MonStat And Not (16)
        ' Bit 512 always blocks. The message is skipped only when shtKmk is &H21.
        If (STATUS(ReadNo1) And 512) Then  'DI0 SBY中
            If OCK.Sdt.shtKmk <> &H21S Then
                MsgBox(My.Resources.msgbox007, , My.Resources.msg000)
            End If
            Beep()
            Return True
        End If
        ' STATUS2 is not re-read here. It holds the value from the last &H84 read. Bit 64 set with
        ' bit 1024 clear blocks the operation.
        If (STATUS2(ReadNo1) And 64) <> 0 AndAlso (STATUS2(ReadNo1) And 1024) = 0 Then   'DI5 RUN Lamp点滅中 セットポイント変更フラグが立っていない場合エラー
            MsgBox(My.Resources.msgbox008, , My.Resources.msg000)
            Beep()
            Return True
        End If
        Return False
    End Function
#End Region
#Region "COMハンドルのある事を何らかの方法でチェック"
    ''' <summary>
    ''' Returns True only when the configured port name exactly matches one reported by
    ''' SerialPort.GetPortNames().
    ''' </summary>
    Friend Function ComHandleChk() As Boolean
        Dim A_Port$ = PortPr.Port '選択PORT
        Dim img_port() As String = SerialPort.GetPortNames()
        Dim fx As String
        If img_port.Length > 0 Then
            ' ComStat bit 8192 records that at least one port exists. It is cleared when the
            ' system reports none, and in that case no message is shown.
            ComStat = ComStat Or 8192
            For Each fx In img_port
                If fx = A_Port Then
                    Return True
                End If
            Next fx
            If offline_flg = False Then
                ' The missing-port message is suppressed in offline mode or when onlining_error is
                ' already set for unit ReadNo1.
                If onlining_error(ReadNo1) = False Then
                    MsgBox(My.Resources.msgbox001 & vbCrLf & My.Resources.msgbox002, MsgBoxStyle.Critical, My.Resources.msg000) 'ComException
                End If
            End If
        Else
            ComStat = ComStat And Not (8192)  'COM接続なし
        End If
        Return False
    End Function
#End Region

#Region "通信情報再表示"
    '情報サブ画面(Sub_Info.vb)の表示更新を行う
    Public Sub ComInfo()
        ' Only these three states change the labels. Any other CommState leaves them as they are.
        Select Case CommState
            Case CState.DOPRS   'パラメータ設定の更新
                ' DOPRS shows port, speed and stop bits from the saved PortPr settings, but data
                ' bits and parity from BCSPort. Any data bit value other than "7" is shown as 8,
                ' and any parity other than Even or Odd is shown as NONE.
                If Demo_Flg = False Then
                    MainDisp.Label_Comm(4).Text = PortPr.Port
                    MainDisp.Label_Comm(5).Text = PortPr.Speed
                    If BCSPort.DataBit = "7" Then
                        MainDisp.Label_Comm(6).Text = CStr(IIf(BCSPort.Parity = Parity.Even, "7 EVEN", IIf(BCSPort.Parity = Parity.Odd, "7 ODD", "7 NONE")))
                    Else
                        MainDisp.Label_Comm(6).Text = CStr(IIf(BCSPort.Parity = Parity.Even, "8 EVEN", IIf(BCSPort.Parity = Parity.Odd, "8 ODD", "8 NONE")))
                    End If
                    MainDisp.Label_Comm(7).Text = PortPr.Stopbit
                    'パラメータ設定の更新
                    MainDisp.ToolStripStatuscom.Text = PortPr.Port 'COMポート番号
                    MainDisp.ToolStripStatusspeed.Text = PortPr.Speed 'ポート レート
                    MainDisp.ToolStripStatusstopbit.Text = PortPr.Stopbit 'ストップビット
                    If BCSPort.DataBit = "7" Then
                        MainDisp.ToolStripStatusbit_parity.Text = CStr(IIf(BCSPort.Parity = Parity.Even, "7 EVEN", IIf(BCSPort.Parity = Parity.Odd, "7 ODD", "7 NONE")))
                    Else
                        MainDisp.ToolStripStatusbit_parity.Text = CStr(IIf(BCSPort.Parity = Parity.Even, "8 EVEN", IIf(BCSPort.Parity = Parity.Odd, "8 ODD", "8 NONE")))
                    End If
                Else    '昨日までのデモ実行状態中に設定書き込み(No.45)を行った場合 に対応
                    ' In demo mode there is no live port to read, so fixed defaults are displayed
                    ' instead.
                    MainDisp.Label_Comm(4).Text = "COM1"
                    MainDisp.Label_Comm(5).Text = "9600"
                    MainDisp.Label_Comm(6).Text = "7 EVEN"
                    MainDisp.Label_Comm(7).Text = "1"
                    'パラメータ設定の更新
                    MainDisp.ToolStripStatuscom.Text = "COM1"
                    MainDisp.ToolStripStatusspeed.Text = "9600"
                    MainDisp.ToolStripStatusstopbit.Text = "1"
                    MainDisp.ToolStripStatusbit_parity.Text = "7 EVEN"
                End If
            Case CState.DOPORT  '通信ポートテスト中の更新に対する処理
                Dim i As Integer
                ' While the port is under test, labels 4 to 7 and the status bar fields are
                ' blanked.
                For i = 4 To 7
                    MainDisp.Label_Comm(i).Text = ""
                Next i
                'パラメータ設定の更新
                MainDisp.ToolStripStatuscom.Text = "" 'COMポート番号
                MainDisp.ToolStripStatusspeed.Text = "" 'ポート レート
                MainDisp.ToolStripStatusstopbit.Text = "" 'ストップビット
                MainDisp.ToolStripStatusbit_parity.Text = "" 'ビット長/パリティ
            Case CState.DOCHECK 'ネットワークバス上に参照機器があるかチェック中の更新に対する処理
                ' During the bus check, every field comes from the live BCSPort values rather than
                ' the saved settings.
                MainDisp.Label_Comm(4).Text = BCSPort.Port
                MainDisp.Label_Comm(5).Text = BCSPort.BaudRate
                If BCSPort.DataBit = "7" Then
                    MainDisp.Label_Comm(6).Text = CStr(IIf(BCSPort.Parity = Parity.Even, "7 EVEN", IIf(BCSPort.Parity = Parity.Odd, "7 ODD", "7 NONE")))
                Else
                    MainDisp.Label_Comm(6).Text = CStr(IIf(BCSPort.Parity = Parity.Even, "8 EVEN", IIf(BCSPort.Parity = Parity.Odd, "8 ODD", "8 NONE")))
                End If
                MainDisp.Label_Comm(7).Text = CStr(BCSPort.StopBit)
                'パラメータ設定の更新
                MainDisp.ToolStripStatuscom.Text = BCSPort.Port 'COMポート番号
                MainDisp.ToolStripStatusspeed.Text = BCSPort.BaudRate 'ポート レート
                MainDisp.ToolStripStatusstopbit.Text = CStr(BCSPort.StopBit) 'ストップビット
                If BCSPort.DataBit = "7" Then
                    MainDisp.ToolStripStatusbit_parity.Text = CStr(IIf(BCSPort.Parity = Parity.Even, "7 EVEN", IIf(BCSPort.Parity = Parity.Odd, "7 ODD", "7 NONE")))
                Else
                    MainDisp.ToolStripStatusbit_parity.Text = CStr(IIf(BCSPort.Parity = Parity.Even, "8 EVEN", IIf(BCSPort.Parity = Parity.Odd, "8 ODD", "8 NONE")))
                End If
        End Select
    End Sub
#End Region

#Region "設定書込み処理"
    ''' <summary>
    ''' Writes twelve values through SaveSetting under application REGNAME1 and one fixed section,
    ''' each stored as a string. Kidou is stored under the key "NewKidou".
    ''' </summary>
    Public Sub savecomset1()
        SaveSetting(REGNAME1, "SWM-BCx201M", "Protocol", PortPr.Protocol)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Instrument number", PortPr.SendAdr)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Port", PortPr.Port)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Speed", PortPr.Speed)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Databit", PortPr.Databit)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Parity", PortPr.Parity)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Stopbit", PortPr.Stopbit)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Timeout", PortPr.TimeOut)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Send", PortPr.Sendwait)
        SaveSetting(REGNAME1, "SWM-BCx201M", "Retry", PortPr.Retry)
        SaveSetting(REGNAME1, "SWM-BCx201M", "NewKidou", Kidou)
        SaveSetting(REGNAME1, "SWM-BCx201M", "MaxNo", PortPr.MaxNo)
    End Sub
#End Region
End Class
