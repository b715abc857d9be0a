
' Writes one setting item to one channel's device and reports whether the setting counts as done.
' OneKmkSet first waits for the timer flag, then checks the channel's state in DataRD, STATUS and
' STATUS2 against the item code and value to decide whether to skip the write. Otherwise it sends
' the write through Comchk.SendDT, can read the item back, and stores the parsed reply fields into
' DataRD for that channel. Failures update ComStat and append to the shared error arrays. When
' Demo_Flg is set, no port traffic happens and the hex value is copied straight into DataRD.
Partial Public Class Comcheck

    Friend Function OneKmkSet(ByVal iNo As Short, ByVal sttKmk As Integer, ByVal sKmk As String, ByVal SendDT2 As String, _
                              Optional ByVal RDChk As Boolean = True, Optional ByVal Blstat As Boolean = False, Optional ByVal Blknum As Integer = 255, _
                              Optional ByVal PT As Integer = 0, Optional ByVal ST As Integer = 0) As Boolean

        ' Pumps the message loop until MainDisp.comTimerFlag drops, so this write never starts
        ' while that flag is set; if the flag never clears, the call never returns.
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop While MainDisp.comTimerFlag

        ' Stays False only when the device answers with an error code below 1, or when the
        ' read-back fails.
        Dim ret As Boolean = False
        ' Each skip branch below returns True without sending anything and clears CST_ERRB6 in
        ' ComStat, so callers treat a refused setting as done.
        If DataRD(iNo, 80) > 2 AndAlso (sKmk = Com_Kmk(72) Or sKmk = Com_Kmk(108)) Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf (STATUS(iNo) And &H200) <> 0 AndAlso sKmk <> Com_Kmk(33) AndAlso sKmk <> Com_Kmk(45) AndAlso _
                sKmk <> Com_Kmk(118) AndAlso sKmk <> Com_Kmk(119) AndAlso sKmk <> Com_Kmk(139) Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf (STATUS(iNo) And &H200) <> 0 AndAlso (STATUS(iNo) And &H400) = 0 AndAlso sKmk = Com_Kmk(33) AndAlso DataRD(iNo, 34) <> 0 AndAlso (SendDT2 = "0001" Or SendDT2 = "0002") Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6
        ElseIf (STATUS(iNo) And &H200) <> 0 AndAlso (STATUS(iNo) And &H400) <> 0 AndAlso sKmk = Com_Kmk(33) AndAlso _
             DataRD(iNo, 34) <> 0 AndAlso (SendDT2 = "0001" Or SendDT2 = "0002") Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf (STATUS(iNo) And &H200) <> 0 AndAlso _
             sKmk = Com_Kmk(33) AndAlso DataRD(iNo, 34) = 0 AndAlso DataRD(iNo, 32) = 1 AndAlso (SendDT2 = "0000" Or SendDT2 = "0001" Or SendDT2 = "0002") Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf (STATUS2(iNo) And &H400) <> 0 AndAlso (sKmk = Com_Kmk(33) Or sKmk = Com_Kmk(102)) Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf (STATUS2(iNo) And &H200) <> 0 AndAlso (sKmk = Com_Kmk(33) Or sKmk = Com_Kmk(102)) Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6
        ElseIf sKmk = Com_Kmk(33) AndAlso DataRD(iNo, 34) = 0 AndAlso DataRD(iNo, 32) = 0 AndAlso (SendDT2 = "0000" Or SendDT2 = "0002") Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf DataRD(iNo, 101) = 2 AndAlso sKmk = Com_Kmk(33) AndAlso DataRD(iNo, 138) = 0 AndAlso OCK.Sdt.shtData <> 0 Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        ElseIf DataRD(iNo, 101) = 2 AndAlso sKmk = Com_Kmk(102) AndAlso DataRD(iNo, 138) = 1 AndAlso (SendDT2 = "0002") Then
            ret = True
            ComStat = ComStat And Not CST_ERRB6 '##############################
        Else
            ' When STATUS2 bit &H100 is set, item 33 continues only with value "0000", and items
            ' 103, 107, 118, 119 and 139 return True at once.
            If ((STATUS2(iNo) And &H100) <> 0 AndAlso (sKmk = Com_Kmk(33) Or sKmk = Com_Kmk(103) Or sKmk = Com_Kmk(107) Or sKmk = Com_Kmk(118) Or sKmk = Com_Kmk(119) Or sKmk = Com_Kmk(139))) Then
                If (sKmk = Com_Kmk(33)) Then
                    ' An empty Then branch lets "0000" fall through to the DataRD(iNo, 134) checks
                    ' below.
                    If (SendDT2 = "0000") Then
                    Else
                        ret = True
                        ComStat = ComStat And Not CST_ERRB6 '##############################
                        Return ret
                    End If
                Else
                    ret = True
                    ComStat = ComStat And Not CST_ERRB6 '##############################
                    Return ret
                End If
            End If

            ' Values 4 and 5 of DataRD(iNo, 134) trigger neither skip.
            If DataRD(iNo, 134) < 4 AndAlso (sKmk = Com_Kmk(115) Or sKmk = Com_Kmk(116) Or sKmk = Com_Kmk(117)) Then
                ret = True
                ComStat = ComStat And Not CST_ERRB6 '##############################
            ElseIf DataRD(iNo, 134) > 5 AndAlso DataRD(iNo, 114) = 1 AndAlso sKmk = Com_Kmk(33) AndAlso (SendDT2 = "0002") Then
                ret = True
                ComStat = ComStat And Not CST_ERRB6 '##############################
            Else
                BCSPort.TimeOut = PortPr.TimeOut '2014.08.06

                ' The Select Case after the read-back switches on this field, and the read-back
                ' reuses it as its item code.
                OCK.Sdt.strKoumoku = sKmk
                Try
                    Sleep_Run(1)
                    If Demo_Flg = False Then
                        ' The address byte is the channel number offset by 32; for example, iNo 1
                        ' gives Chr(33), "!".
                        OCK.Sdt.strAdr = Chr(32 + iNo)
                        OCK.strRecv = Comchk.SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Write, OCK.Sdt.strKoumoku, _
                               SendDT2, OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                    Else
                        ' In demo mode the hex string becomes the stored value; for example,
                        ' "0002" with sttKmk 33 puts 2 into slot 32.
                        DataRD(iNo, sttKmk - 1) = Val("&H" & SendDT2)
                    End If

                Catch ex As Exception
                    ' An empty reply makes ComErrMk below grade the exchange as failed rather than
                    ' reusing an old reply.
                    OCK.strRecv = ""
                    CommErrorShow()
                Finally
                    ' Restores the port timeout after items 72, 84 and 85, whether or not the send
                    ' threw.
                    If sKmk = Com_Kmk(72) Then
                        BCSPort.TimeOut = PortPr.TimeOut
                    End If
                    If sKmk = Com_Kmk(84) OrElse sKmk = Com_Kmk(85) Then
                        BCSPort.TimeOut = PortPr.TimeOut
                        If sKmk = Com_Kmk(91) OrElse sKmk = Com_Kmk(92) OrElse sKmk = Com_Kmk(93) Then
                            BCSPort.TimeOut = PortPr.TimeOut
                        End If
                    End If
                End Try

                If Demo_Flg = False Then
                    ' ComErrMk turns the raw reply into an Ecst status; _OK, _NonRespon and values
                    ' of 1 or more are handled below.
                    OCK.GetOK = ComErrMk(OCK.strRecv)
                Else
                    OCK.GetOK = Ecst._OK
                End If

                If OCK.GetOK = Ecst._NonRespon Then
                    ' For item 140, a non-response is accepted as success and ret becomes True;
                    ' for any other item, writting_comerror is raised.
                    If sKmk = Com_Kmk(140) Then
                        ret = True
                        ComStat = ComStat And Not CST_ERRB6 '##############################
                    Else
                        writting_comerror = True '##############################
                    End If
                End If

                If OCK.GetOK = Ecst._OK Then
                    writting_comerror = False
                    ' The read-back is skipped when RDChk is False and for items 138, 140 and 118,
                    ' which then count as done right after an OK write.
                    If RDChk AndAlso sKmk <> Com_Kmk(138) AndAlso sKmk <> Com_Kmk(140) AndAlso sKmk <> Com_Kmk(118) Then
                        Try
                            Sleep_Run(1)
                            If Demo_Flg = False Then
                                '2017.03.18
                                OCK.Sdt.strAdr = Chr(32 + iNo)
                                ' Reads the same item from the same address with empty data, so
                                ' the device's stored value can be parsed into DataRD.
                                OCK.strRecv = Comchk.SendDT(OCK.Sdt.strAdr, OCK.Sdt.strSub, OCK.Sdt.strCommand.Read, OCK.Sdt.strKoumoku, _
                               "", OCK.Sdt.Retry, OCK.Sdt.strDatanum, OCK.Sdt.strBytenum)
                            Else
                                DataRD(iNo, sttKmk - 1) = Val("&H" & SendDT2)
                            End If
                            '2012.07.09
                        Catch ex As Exception
                            OCK.strRecv = ""
                            CommErrorShow()
                        End Try

                        If Demo_Flg = False Then
                            OCK.GetOK = ComErrMk(OCK.strRecv)
                        Else
                            OCK.GetOK = Ecst._OK
                        End If

                        If OCK.GetOK = Ecst._OK Then '####################################
                            ' Most items fill one slot, but items 1, 3, 4, 5 and 6 spread
                            ' successive reply fields over several fixed slots.
                            Select Case OCK.Sdt.strKoumoku
                                Case Com_Kmk(1)
                                    If Demo_Flg = False Then
                                        ' Each GetNData call's result goes to the next listed
                                        ' slot, so reordering these lines changes which slot gets
                                        ' which field.
                                        DataRD(iNo, 0) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 1) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 5) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        ' Slot 122 is filled only while bit 2048 (&H800) of
                                        ' DataRD(iNo, 131) is clear.
                                        If (DataRD(iNo, 131) And 2048) <> 2048 Then
                                            DataRD(iNo, 122) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        End If
                                    Else
                                        ' Demo mode has no reply, so every slot for this item gets
                                        ' the same written value.
                                        DataRD(iNo, 0) = Val("&H" & SendDT2)
                                        DataRD(iNo, 1) = Val("&H" & SendDT2)
                                        DataRD(iNo, 5) = Val("&H" & SendDT2)
                                        If (DataRD(iNo, 131) And 2048) <> 2048 Then
                                            DataRD(iNo, 122) = Val("&H" & SendDT2)
                                        End If
                                    End If
                                Case Com_Kmk(4)
                                    If Demo_Flg = False Then
                                        DataRD(iNo, 3) = Val("&H" & BCSPort.GetNData(Nothing, 1))   'mV
                                        DataRD(iNo, 11) = Val("&H" & BCSPort.GetNData(Nothing, 1))  'T/C INPUT
                                    Else
                                        DataRD(iNo, 3) = Val("&H" & SendDT2)            'mV
                                        DataRD(iNo, 11) = Val("&H" & SendDT2)           'T/C INPUT
                                    End If
                                Case Com_Kmk(5)
                                    If Demo_Flg = False Then
                                        DataRD(iNo, 4) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 14) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                    Else
                                        DataRD(iNo, 4) = Val("&H" & SendDT2)
                                        DataRD(iNo, 14) = Val("&H" & SendDT2)
                                    End If
                                Case Com_Kmk(3)
                                    If Demo_Flg = False Then
                                        DataRD(iNo, 2) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 8) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                    Else
                                        DataRD(iNo, 2) = Val("&H" & SendDT2)
                                        DataRD(iNo, 8) = Val("&H" & SendDT2)
                                    End If
                                Case Com_Kmk(6)
                                    If Demo_Flg = False Then
                                        DataRD(iNo, 0) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 1) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                        DataRD(iNo, 5) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                    Else
                                        DataRD(iNo, 0) = Val("&H" & SendDT2)
                                        DataRD(iNo, 1) = Val("&H" & SendDT2)
                                        DataRD(iNo, 5) = Val("&H" & SendDT2)
                                    End If
                                Case Else
                                    If Demo_Flg = False Then
                                        ' The slot comes from OCK.Sdt.shtKmk, which is not the
                                        ' sttKmk argument used for the demo write above.
                                        DataRD(iNo, OCK.Sdt.shtKmk - 1) = Val("&H" & BCSPort.GetNData(Nothing, 1))
                                    Else
                                        DataRD(iNo, OCK.Sdt.shtKmk - 1) = Val("&H" & SendDT2)
                                    End If
                            End Select
                        Else
                            ' A failed read-back leaves CST_ERRB6 set and the write unconfirmed.
                            ComStat = ComStat Or CST_ERRB6
                            ' ret is still False here, because items that reach the read-back
                            ' never set it earlier.
                            Return ret
                        End If
                    End If

                    ' Reached after an OK write, whether or not the read-back ran.
                    ret = True
                    ComStat = ComStat And Not CST_ERRB6 '##############################
                ElseIf OCK.GetOK >= 1 Then
                    ' errorno is raised before use, so this error's code, item number, channel
                    ' name and item code all share the new index across the parallel arrays.
                    ComStat = ComStat Or CST_ERRB6 Or E_statCOM.Comerror_ware
                    errorno += 1
                    errorcode(errorno) = OCK.GetOK
                    errorkmkstt(errorno) = sttKmk
                    errormemo(errorno) = Ch_Name(iNo)
                    erroraddress(errorno) = sKmk
                    If sttKmk = 33 Then
                        If OCK.PID = Ecst._PID Then
                            ' The label resource name is "btn" plus the item number padded to
                            ' three digits; for example, sttKmk 33 looks up "btn033".
                            errorkmkname(errorno) = My.Resources.ResourceManager.GetString("btn" & Format$(errorkmkstt(errorno), "000"))
                        Else
                            errorkmkname(errorno) = My.Resources.btn115
                        End If
                        ' For item 33, the memo gets a note from geterrormemo, built from the
                        ' rejected value.
                        errormemo(errorno) = errormemo(errorno) & " " & geterrormemo(sttKmk, SendDT2)
                    Else
                        errorkmkname(errorno) = My.Resources.ResourceManager.GetString("btn" & Format$(errorkmkstt(errorno), "000"))
                    End If
                Else
                    ' Any other status below 1 that is not _OK reports failure without touching
                    ' ComStat or the error arrays.
                    ret = False
                End If
            End If
        End If
        ' Every skip path and the OK path reach here with True.
        Return ret
    End Function

End Class
