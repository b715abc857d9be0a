' Transfers item registers between this program and the numbered equipment through OCK.Sdt.
' CH_AllKmkSet writes item values to one target, AllData_RD reads items from every connected
' number into DataRD, and ShowMSGError reports the communication errors collected along the way.
' Both transfer methods walk item numbers, filter them through UseKmkChk, send one item per
' request with Sleep_Run pauses, and report progress through the AllRdPrg event. They share the
' ComStat, MonStat, OckStat and RunStat bit flags: RunStat's cancel bit is polled and consumed,
' ComStat records errors, and each transfer method's Finally clears the busy bits. Item 137, read
' by AllData_RD, is stored in SETTYPENew, and CH_AllKmkSet checks that value before it sends item
' 00E7.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Application
Partial Public Class Comcheck

#Region "ソース定義"

    '################################################################
    '
    '           ソース定義
    '
    '################################################################

#End Region

#Region "イベント定義"

    '################################################################
    '
    '           イベント定義
    '
    '################################################################

#End Region

#Region "共通外部関数(Friend)"

    '################################################################
    '
    '           外部呼び出し
    '
    '################################################################

    ''' <summary>通信エラー表示処理</summary>
    Friend Sub ShowMSGError()
        Dim No As Long = 0
        Dim msg As String

        ' CH_AllKmkSet runs this method on its own thread. If errorno is 0, the loop body never
        ' runs and only the error memory reset takes place.
        For No = 0 To errorno - 1
            ' errorkmkname and errorcode are read from index 1, while errorlist is read from 0, so
            ' error code 1 shows errorlist(0); a code with no text in errorlist shows the
            ' communication error. The box is OK-only and returns 1 (OK), so the second message
            ' follows every error. The error memory is cleared once all are shown.
            msg = MsgBox("[" & errorkmkname(No + 1) & "]: " & If(Val(errorcode(No + 1)) <= errorlist.Length, errorlist(Val(errorcode(No + 1) - 1)), My.Resources.msgbox024), MsgBoxStyle.Exclamation, My.Resources.msg000)
            Select Case msg
                Case 1
                    MsgBox(My.Resources.msgbox122, MsgBoxStyle.Information, My.Resources.msg000)
            End Select
        Next
        resetcom_errormemory()
    End Sub

    ''' <summary>
    ''' 全項目チェック
    ''' </summary>
    ''' <param name="sKmk"></param>
    ''' <remarks>全項目の最新の値を読込む</remarks>
    Friend Sub CH_AllKmkSet(Optional ByVal sKmk As Short = 0)
        ' RDChk stays False in all-item mode. In one-item mode it becomes True at the first item
        ' and is passed to OneKmkSet. Kmk_Nmb counts the items actually queued for sending and is
        ' the progress count given to AllRdPrg.
        Dim RDChk As Boolean = False
        Dim Kmk_Nmb As Short
        Dim TargetEQNO As Short = 0

        '対象の工程№ を TargetEQNO に取りこみます
        TargetEQNO = Header.nTargetEqNo
        ' The thread is created up front but started only when a communication error is found
        ' while errors are pending. The Exit Try that follows means it is started at most once,
        ' and this method returns without waiting for the messages.
        Dim thread As New Thread(AddressOf ShowMSGError)
        Try
            Dim enmRead As KmkR

            '引数で動作を変更する
            Select Case sKmk
                Case 0 'All
                    enmRead = KmkR._AllRD
                Case Else '指定項目
                    enmRead = KmkR._OneKmk
                    OCK.Sdt.strCommand.Read = " " 'ワーニングテーブルを読込みには必須
                    OCK.Sdt.strCommand.Write = "P" 'ワーニングテーブルを一括変更には必須
            End Select

            ' Only the all-item path checks the demo flag. In demo mode nothing is sent, but
            ' Finally still clears the flags.
            If enmRead = KmkR._AllRD Then
                If Not Header.Demo_Flg Then
                    ' The address is Chr(32 + target), so target 3 gives Chr(35) and target 0
                    ' gives a space.
                    OCK.Sdt.strAdr = Chr(32 + TargetEQNO)
                    ' Com_Wrn supplies the item numbers in order. DoEvents pumps window messages
                    ' before each item because this loop runs on the calling thread.
                    For Each kmk As Short In Com_Wrn
                        System.Windows.Forms.Application.DoEvents()
                        ' Item 33 is skipped at its own place in the list. It is written later,
                        ' directly after item 141 (see the reassignment at the bottom of the Do
                        ' loop).
                        If kmk <> 33 Then '時間変更レジスタは除外
                            ' For most items this Do runs once, and Exit Do moves on to the next
                            ' Com_Wrn entry. For item 141 it runs a second time to handle item 33.
                            Do

                                '中止が指令されているかを確認する
                                If (RunStat And E_statOPR.SetCancel_ware) Then
                                    RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                    Exit Try
                                End If

                                '通信フラグのチェック
                                If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then Exit Sub
                                'エラーフラグが発生したら表示をしてから終了する
                                If (ComStat And E_statCOM.Comerror_ware) Then

                                    If errorno > 0 Then
                                        thread.Start()
                                    End If
                                    Exit Try
                                End If
                                '設定がないならスキップ
                                If (UseKmkChk(TargetEQNO, kmk, sKmk, enmRead, True)) = False Then Exit Do
                                '設定上の個所ならば読込まない  20080325
                                If kmk = AdrNo_all + 1 Then
                                    Exit Sub
                                End If
                                ' Com_Kmk gives the item's four-digit register code. The Case
                                ' range compares strings, so "010A" falls inside "0100" To "0113".
                                ' Skipped codes do not advance Kmk_Nmb.
                                Select Case Com_Kmk(kmk)
                                    Case "00E7"
                                        ' Code 00E7 is sent only when bit 4 of SETTYPENew is set
                                        ' for the target. AllData_RD fills that value from item
                                        ' 137.
                                        If SETTYPENew(TargetEQNO) And SetSetNoBit._bit4 Then
                                            Kmk_Nmb += 1
                                        Else
                                            Exit Do
                                        End If
                                        'Select文タイプ初期設定
                                    Case "0100" To "0113"
                                        Exit Do
                                    Case "00FE"
                                        Exit Do
                                    Case "00FF" 'ワーニング確認レジスタはスキップ
                                        Exit Do
                                    Case "00E3", "00E5"
                                        Kmk_Nmb += 1
                                    Case Else
                                        Kmk_Nmb += 1
                                End Select

                                OCK.Sdt.strKoumoku = Com_Kmk(kmk)
                                ' The value comes from DataRD_copy when Copytflg or LoadflgCH is
                                ' set, otherwise from DataRD. The slot is kmk - 1, so item 1 lives
                                ' in slot 0. Formatting keeps the last four hex digits: 26 gives
                                ' Hex "1A", then "0000001A", then "001A".
                                If enmRead <> KmkR._OneKmk Then
                                    If Copytflg(TargetEQNO) Or LoadflgCH(TargetEQNO) Then '読込から反映したかをチェック
                                        Select Case kmk
                                            ' In the copy path, item 33 is sent as "0000" unless
                                            ' its stored value is exactly 2, which is sent as
                                            ' "0002".
                                            Case 33
                                                If DataRD_copy(TargetEQNO, kmk - 1) <> &H2 Then
                                                    OCK.Sdt.strData = Right("0000" & Hex(0), 4)
                                                Else
                                                    OCK.Sdt.strData = Right("0000" & Hex(DataRD_copy(TargetEQNO, kmk - 1)), 4)
                                                End If
                                            Case Else
                                                OCK.Sdt.strData = Right("0000" & Hex(DataRD_copy(TargetEQNO, kmk - 1)), 4)
                                        End Select
                                    Else
                                        OCK.Sdt.strData = Right("0000" & Hex(DataRD(TargetEQNO, kmk - 1)), 4)
                                    End If
                                Else
                                    RDChk = True
                                End If
                                ' When item 118 is sent in one-item mode with data "0001",
                                ' OneKmkSet gets False for its read-check argument instead of
                                ' RDChk.
                                If kmk = 118 AndAlso enmRead = KmkR._OneKmk AndAlso OCK.Sdt.strData = "0001" Then '注意742
                                    Sleep_Run(1)
                                    If OneKmkSet(TargetEQNO, kmk, Com_Kmk(kmk), OCK.Sdt.strData, False, False, 255, 0, 0) = False Then
                                        If writting_comerror = True Then
                                            ' This path leaves with Comerror_ware set but without
                                            ' starting the message thread, unlike the flag check
                                            ' above.
                                            ComStat = ComStat Or E_statCOM.Comerror_ware
                                            OckStat = OckStat And Not (E_statOck.Ck)
                                            MonStat = MonStat And Not (E_statWin.Ck)
                                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                            Exit Sub
                                        Else
                                            'ここにはいらない
                                        End If
                                    Else
                                        If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                    End If
                                Else
                                    Sleep_Run(1)
                                    ' After a successful write, progress is raised only if
                                    ' download_flag is set. Items 115, 116 and 117 also need slot
                                    ' 134 (item 135) to hold 4 or more. For example, if that value
                                    ' is 3, item 116 raises no progress.
                                    If OneKmkSet(TargetEQNO, kmk, Com_Kmk(kmk), OCK.Sdt.strData, RDChk, False, 255, 0, 0) = True Then
                                        If Copytflg(TargetEQNO) Or LoadflgCH(TargetEQNO) Then
                                            If DataRD_copy(TargetEQNO, 134) >= 4 Then
                                                If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                            ElseIf kmk <> 115 And kmk <> 116 And kmk <> 117 Then
                                                If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                            End If
                                        Else
                                            If DataRD(TargetEQNO, 134) >= 4 Then
                                                If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                            ElseIf kmk <> 115 And kmk <> 116 And kmk <> 117 Then
                                                If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                            End If
                                        End If
                                    Else
                                        ' On a failed write with writting_comerror set, the error
                                        ' bit is set, the busy bits are cleared and the method
                                        ' leaves. Without writting_comerror, progress is raised
                                        ' even if download_flag is clear.
                                        If writting_comerror Then
                                            ComStat = ComStat Or E_statCOM.Comerror_ware
                                            OckStat = OckStat And Not (E_statOck.Ck)
                                            MonStat = MonStat And Not (E_statWin.Ck)
                                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                            Exit Sub
                                        Else
                                            RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                        End If
                                    End If
                                End If
                                ' After item 141 is handled, kmk is set to 33 and the Do repeats,
                                ' so the time-change register is written in 141's place. On that
                                ' second pass kmk is 33, so Exit Do ends it.
                                If kmk <> 141 Then Exit Do
                                kmk = 33 'Com_0163 の後に時間変更レジスタを処理する
                            Loop
                        End If
                    Next
                End If
            Else
                ' The one-item path has no demo check, no special value for item 33 and no re-run
                ' after item 141. Cancel and AdrNo_all leave only the For, so Finally follows.
                OCK.Sdt.strAdr = Chr(32 + TargetEQNO)
                For Each kmk As Short In Com_Wrn
                    System.Windows.Forms.Application.DoEvents()
                    '中止が指令されているかを確認する
                    If (RunStat And E_statOPR.SetCancel_ware) Then
                        RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                        Exit For
                    End If
                    '通信フラグのチェック
                    If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then Exit Sub

                    '設定がないならスキップ
                    If UseKmkChk(TargetEQNO, kmk, sKmk, enmRead, True) = False Then Continue For
                    '設定上の個所ならば読込まない  20080325
                    If kmk = AdrNo_all + 1 Then
                        Exit For
                    End If
                    Select Case Com_Kmk(kmk)
                        Case "00E7"
                            If SETTYPENew(TargetEQNO) And SetSetNoBit._bit4 Then
                                Kmk_Nmb += 1
                            Else
                                Continue For
                            End If
                            'Select文タイプ初期設定
                        Case "0100" To "0113"
                            Continue For
                        Case "00FE"
                            Continue For
                        Case "00FF" 'ワーニング確認レジスタはスキップ
                            Continue For
                        Case Else
                            Kmk_Nmb += 1
                    End Select
                    OCK.Sdt.strKoumoku = Com_Kmk(kmk)
                    If enmRead <> KmkR._OneKmk Then
                        If Copytflg(TargetEQNO) Or LoadflgCH(TargetEQNO) Then '読込から反映したかをチェック
                            OCK.Sdt.strData = Right("0000" & Hex(DataRD_copy(TargetEQNO, kmk - 1)), 4)
                        Else
                            OCK.Sdt.strData = Right("0000" & Hex(DataRD(TargetEQNO, kmk - 1)), 4)
                        End If
                    Else
                        RDChk = True
                    End If
                    If kmk = 118 AndAlso enmRead = KmkR._OneKmk AndAlso OCK.Sdt.strData = "0001" Then '注意742
                        Sleep_Run(1)
                        If OneKmkSet(TargetEQNO, kmk, Com_Kmk(kmk), OCK.Sdt.strData, False, False, 255, 0, 0) = False Then
                            If writting_comerror = True Then
                                ComStat = ComStat Or E_statCOM.Comerror_ware
                                OckStat = OckStat And Not (E_statOck.Ck)
                                MonStat = MonStat And Not (E_statWin.Ck)
                                RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                                Exit Sub
                            Else
                                'ここにはいらない
                            End If
                        Else
                            If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                        End If
                    Else
                        Sleep_Run(1)
                        If OneKmkSet(TargetEQNO, kmk, Com_Kmk(kmk), OCK.Sdt.strData, RDChk, False, 255, 0, 0) = True Then
                            If Copytflg(TargetEQNO) Or LoadflgCH(TargetEQNO) Then
                                If DataRD_copy(TargetEQNO, 134) >= 4 Then
                                    If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                ElseIf kmk <> 115 And kmk <> 116 And kmk <> 117 Then
                                    If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                End If
                            Else
                                If DataRD(TargetEQNO, 134) >= 4 Then
                                    If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                ElseIf kmk <> 115 And kmk <> 116 And kmk <> 117 Then
                                    If download_flag(TargetEQNO) Then RaiseEvent AllRdPrg(TargetEQNO, Kmk_Nmb)
                                End If
                            End If
                        Else
                            ' In this path a failed write with writting_comerror sets the flags
                            ' but does not leave, so the loop goes on with the next item. Without
                            ' writting_comerror, no progress is raised.
                            If writting_comerror Then
                                ComStat = ComStat Or E_statCOM.Comerror_ware
                                OckStat = OckStat And Not (E_statOck.Ck)
                                MonStat = MonStat And Not (E_statWin.Ck)
                                RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is not rethrown. Only Comerror_ware records it.
            ComStat = ComStat Or E_statCOM.Comerror_ware
        Finally
            ' These run on every exit from the Try, including Exit Sub and Exit Try, so the busy
            ' bits never stay set after this method.
            MonStat = MonStat And Not (E_statWin.Ck)
            OckStat = OckStat And Not (E_statOck.Ck)
            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
        End Try
    End Sub

    ''' <summary>
    ''' 全項目読込み処理
    ''' </summary>
    ''' <param name="sKmk"></param>
    ''' <remarks>全項目の最新の値を読込む</remarks>
    Public Sub AllData_RD(Optional ByVal sKmk As Short = 0)
        ' kouteiNo is the equipment number being read and is also used by the Catch. i counts the
        ' items that pass UseKmkChk across all numbers, is not reset per number, and is the
        ' progress count.
        Dim kouteiNo As Short
        Dim enmRead As KmkR
        Dim KmkNo As Short
        Dim i As Short = 0

        ' Waits, pumping messages, until MainDisp.comTimerFlag is False, so reading does not begin
        ' while that flag is set.
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until MainDisp.comTimerFlag = False

        Try
            '引数で動作を変更する
            Select Case sKmk
                Case 72
                    Call Sleep_Run(40)
                    enmRead = KmkR._InputRD '設定項目
                    graphupdate_flg = True
                Case 73
                    enmRead = KmkR._UpSclRD 'UPスケール値
                Case 74
                    enmRead = KmkR._DnSclRD 'DOWNスケール値
                Case 84
                    enmRead = KmkR._Alm1RD 'アラーム設定1
                Case 85
                    enmRead = KmkR._Alm2RD 'アラーム設定2
                Case 139
                    enmRead = KmkR._AutoMan
                Case 91
                    enmRead = KmkR._TransRD
                Case 108
                    enmRead = KmkR._henkanki 'Com_02A0
                Case 0 'All
                    enmRead = KmkR._AllRD
                Case 140 'pp-CT
                    enmRead = KmkR._AllRD
                Case Else '指定項目
                    enmRead = KmkR._OneKmk
                    If sKmk = 75 Then '設定項目
                        graphupdate_flg = True
                    End If
            End Select

            ' Connect_Max is inclusive, so Connect_Max + 1 numbers are read. With Demo_Flg set,
            ' none are read.
            For kouteiNo = 0 To Connect_Max
                If Demo_Flg = False Then
                    KmkNo = 1
                    Do

                        Call Sleep_Run(1)
                        '中止が指令されているかを確認する
                        If (MonStat And 64) Then
                            '連続モニタ中の中止は、中止が効いた時点で終了する
                            If RunStat And 128 Then
                                Exit Sub
                            End If
                        ElseIf (RunStat And E_statOPR.SetCancel_ware) Then
                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                            Exit Do
                        End If

                        '通信フラグのチェック
                        If (ComStat And E_statCOM.Comm_ware) = E_statCOM.Comm_sleep Then Exit Sub

' This label loop steps KmkNo past items that UseKmkChk rejects and does not check the 140 limit.
' The AdrNo_all test below ends the walk when that item is reached, and that item itself is not
' read.
chk_Loop:
                        '設定がある項目があればNGで処理しない
                        If (UseKmkChk(kouteiNo, KmkNo, sKmk, enmRead, False) = False) Then
                            KmkNo = KmkNo + 1
                            GoTo chk_Loop
                        End If
                        i = i + 1
                        If KmkNo = AdrNo_all Then Exit Do

                        OCK.Sdt.strKoumoku = Com_Kmk(KmkNo)
                        ' Keeps item 136's previous value so it can be compared with the new
                        ' reading at Case 136.
                        If KmkNo = 136 Then  'Com_0133
                            DataRDcom_0133_temp = DataRD(kouteiNo, KmkNo - 1)
                        End If
                        Call Sleep_Run(1)
                        Try
                            OCK.Sdt.strAdr = Chr(32 + kouteiNo)
                            ' If sending throws, the error is shown, ComStat bit 256 and
                            ' reading_comerror are set, and Exit Sub still runs Finally.
                            OCK.strRecv = Comchk.SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                        Catch ex As Exception
                            '通信エラーが発生した時の処理
                            CommErrorShow()
                            ComStat = ComStat Or 256
                            reading_comerror = True
                            Exit Sub
                        End Try

                        '正しくデータが受信できたかを調べる
                        OCK.GetOK = ComErrMk(OCK.strRecv)
                        If OCK.GetOK = Ecst._NonRespon Then
                            reading_comerror = True
                            ComStat = ComStat Or 256
                            MonStat = MonStat And Not 16
                            OckStat = OckStat And Not (E_statOck.Ck)
                            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
                            Exit Sub
                        ElseIf OCK.GetOK = Ecst._OK Then
                            reading_comerror = False
                            ' The reply data is parsed as hex: "01A4" becomes 420. It is stored in
                            ' slot KmkNo - 1, and DataKB for that slot is set False.
                            DataRD(kouteiNo, KmkNo - 1) = Val("&H" + BCSPort.GetNData(Nothing, 1))
                            DataKB(kouteiNo, KmkNo - 1) = False
                            ' These items are also copied into per-number arrays. CH_AllKmkSet
                            ' later reads SETTYPENew when deciding whether to send code 00E7.
                            Select Case KmkNo
                                Case 131
                                    STATUS(kouteiNo) = DataRD(kouteiNo, KmkNo - 1)
                                Case 132
                                    STATUS2(kouteiNo) = DataRD(kouteiNo, KmkNo - 1)
                                Case 133
                                    Err_STATUS(kouteiNo) = DataRD(kouteiNo, KmkNo - 1)
                                Case 136 '「設定2」 I/O配信
                                    OPUSENew(kouteiNo) = DataRD(kouteiNo, KmkNo - 1)
                                    If (OPUSENew(kouteiNo) And &H100) = &H0 AndAlso DataRDcom_0133_temp = True Then
                                    ElseIf (OPUSENew(kouteiNo) And &H100) <> &H0 AndAlso (DataRDcom_0133_temp And &H100) = &H0 Then
                                        If (OPUSENew(kouteiNo) And &H2) <> &H0 Then
                                        End If
                                    End If
                                Case 137
                                    SETTYPENew(kouteiNo) = DataRD(kouteiNo, KmkNo - 1)
                            End Select
                            ' Progress is raised only for sKmk 72 or 140, with i as the count.
                            If enmRead = KmkR._InputRD Or sKmk = 140 Then
                                RaiseEvent AllRdPrg(kouteiNo, i)
                            End If

                        Else
                            ' For any other reply, the slot's DataKB is set True and ComStat gets
                            ' 320 (256 plus 64). Reading continues with the next item.
                            DataKB(kouteiNo, KmkNo - 1) = True
                            ComStat = ComStat Or 320
                        End If
                        KmkNo = KmkNo + 1
                    Loop While KmkNo <= 140
                End If
            Next
        Catch ex As Exception
            ' After an exception in an input read, progress is reported for the current number
            ' with the fixed value 53.
            If enmRead = KmkR._InputRD Then
                RaiseEvent AllRdPrg(kouteiNo, 53)
            End If
            ComStat = ComStat Or 256
        Finally
            ' These run on every exit, including the Exit Sub paths. They clear MonStat bit 16 and
            ' the other busy bits and set Count to 0.
            MonStat = MonStat And Not 16
            OckStat = OckStat And Not (E_statOck.Ck)
            RunStat = RunStat And Not (E_statOPR.SetCancel_ware)
            Count = 0
        End Try
    End Sub

#End Region

End Class
