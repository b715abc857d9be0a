' Decides whether a unit command number may be used in a given context by matching it against the
' allowed numbers listed for the chosen context kind Kmkc. Most branches start from allowed and
' clear the flag for numbers outside their list. Some branches also read values through DataRD for
' the unit iNo, or the OCK state, before deciding. sCom names a command that always passes in most
' branches, and in the one-point branch it picks which partner commands are allowed. WRChk turns
' the OCK state checks on, and in the one-point branch it changes the final overrides.
Option Explicit On

Imports RalroBex.Var_declare

Partial Public Class Comcheck

    ''' <summary>
    ''' 使用コマンドチェック
    ''' </summary>
    ''' <param name="iNo">UNIT</param>
    ''' <param name="nCom">UNITコマンド</param>
    ''' <param name="sCom">One Kmk指定コマンド</param>
    ''' <param name="Kmkc">
    '''     _OnlineRD=オンライン,_InputRD=入力が必要,_UpSclRD=機種切り替え時に入力が必要,_DnSclRD = シュリンク時に入力が必要,
    '''     _Alm1RD=第1アラーム条件,_Alm2RD=第2アラーム条件,_AllRD=RI入力,_OneKmk=One点規定
    ''' </param>
    ''' <param name="WRChk">
    '''     true = OCKのUnitまたは指定点が未設定の場合とSTATの確認をする
    '''     false= OCKのUnitまたは指定点が未設定の場合でもtrue
    ''' </param>
    ''' <returns>true=使用可能 false=使用不可</returns>
    Public Function UseKmkChk(ByVal iNo As Short, _
                              ByVal nCom As Short, _
                              Optional ByVal sCom As Short = 0, _
                              Optional ByVal Kmkc As KmkR = KmkR._AllRD, _
                              Optional ByVal WRChk As Boolean = False _
                              ) As Boolean
        ' Result flag, default True, so any Kmkc value with no Case below returns usable.
        Dim Chk As Boolean

        Chk = True
        Select Case Kmkc ' 判定
            ' Online context rejects every command regardless of nCom or sCom.
            Case KmkR._OnlineRD '=オンライン
                Chk = False
            Case KmkR._InputRD '=入力が必要
                Select Case nCom
                    ' Matching sCom first means the caller's chosen command passes even when it is
                    ' not in the list below.
                    Case sCom
                    Case 1 To 32
                        ' When DataRD(iNo, 101) is 2, every third number from 7 to 31 is blocked,
                        ' e.g. 10 fails but 11 passes.
                        If DataRD(iNo, 101) = 2 Then
                            Select Case nCom
                                Case 7, 10, 13, 16, 19, 22, 25, 28, 31
                                    Chk = False
                            End Select
                        End If
                    Case 34, 50, 56, 57, 62, 63, 70, 71, 77, 78, 73, 74, 92, 93, _
                         43, 44, 96, 86, 89, 131, 132, 79, 80, 75, 46, 38, 47, 123

                    Case Else
                        Chk = False
                End Select
            Case KmkR._UpSclRD '=機種切り替え時に入力が必要
                Select Case nCom
                    Case sCom
                    Case 1 To 32
                        Select Case nCom
                            ' Only 1 to 6 and every third number from 9 to 30 pass within the 1 to
                            ' 32 range, e.g. 12 passes and 13 fails.
                            Case 1, 2, 3, 4, 5, 6, 9, 12, 15, 18, 21, 24, 27, 30
                            Case Else
                                Chk = False
                        End Select

                    Case 92, 93, 96, 131, 132
                    Case Else
                        Chk = False

                End Select
            ' Same allowed set as the model-switch branch above, so a change to one list likely
            ' needs the same change here.
            Case KmkR._DnSclRD '=シュリンク時に入力が必要
                Select Case nCom
                    Case sCom
                    Case 1 To 32
                        Select Case nCom
                            Case 1, 2, 3, 4, 5, 6, 9, 12, 15, 18, 21, 24, 27, 30
                            Case Else
                                Chk = False
                        End Select
                    Case 92, 93, 96, 131, 132
                    Case Else
                        Chk = False

                End Select
            Case KmkR._Alm1RD '=第1アラーム条件
                Select Case nCom
                    Case sCom
                    ' First alarm accepts the block 56 to 61, while the second alarm below uses 62
                    ' to 67 and also accepts 136.
                    Case 56 To 61
                    Case 107, 131, 132
                    Case Else
                        Chk = False
                End Select
            Case KmkR._Alm2RD '=第2アラーム条件
                Select Case nCom
                    Case sCom
                    Case 62 To 67
                    Case 107, 131, 132, 136
                    Case Else
                        Chk = False
                End Select
            Case KmkR._AutoMan '=AUTO/MANUAL条件 
                Select Case nCom
                    Case sCom
                    Case 103
                        ' Command 103 passes only when DataRD(iNo, 138) is nonzero.
                        If DataRD(iNo, 138) = 0 Then Chk = False
                    Case 131, 132
                    Case Else
                        Chk = False
                End Select
            Case KmkR._TransRD '=TRANS WR
                Select Case nCom
                    Case sCom
                    Case 92, 93, 131, 132
                    Case Else
                        Chk = False
                End Select
            Case KmkR._henkanki '=変換機ｺﾏﾝﾄﾞ
                ' This branch has no sCom case, so the caller's chosen command gets no exemption
                ' here.
                Select Case nCom
                    Case 1 To 6, 9, 12, 15
                    Case 34 To 36, 50
                    Case 56 To 61
                    Case 62 To 67
                    Case 82 To 85
                    Case 70, 71
                    Case 91 To 93
                    Case 88
                    Case 40, 41
                    Case 43 To 45
                    Case 48
                    Case 38
                    Case 102
                    Case 47
                    Case 131, 132
                    Case Else
                        Chk = False
                End Select

            Case KmkR._AllRD 'RI入力 

                ' This branch starts from False and lets Case Else allow any number not listed, so
                ' it works as a block list.
                Chk = False
                Select Case nCom
                    Case 141
                        ' AndAlso binds tighter than OrElse, so this passes when the value is
                        ' empty, between 7 and 999, or above 1003. For example, 500 passes and
                        ' 1001 or 3 fails.
                        If DataRD(iNo, 134) = "" OrElse 6 < DataRD(iNo, 134) AndAlso DataRD(iNo, 134) < 1000 OrElse 1003 < DataRD(iNo, 134) Then
                            Chk = True
                        Else
                            Chk = False
                        End If
                    Case 118
                        Chk = False
                    Case 119
                        Chk = False
                    Case 0
                        Chk = False
                    Case 138
                        Chk = False
                    Case 139
                        Chk = True
                    Case 140
                        Chk = False
                    Case 103

                        If DataRD(iNo, 101) = 1 Then
                            ' Needs DataRD(iNo, 101) equal to 1 and the 1024 bit set in
                            ' DataRD(iNo, 131). For example, 1025 And 1024 gives 1024 and passes,
                            ' while 512 fails.
                            If (DataRD(iNo, 131) And 1024) = 1024 Then
                                Chk = True
                            Else
                                Chk = False
                            End If
                        Else
                            Chk = False
                        End If

                    Case 33
                        ' Without WRChk the OCK state is ignored and 33 is always usable.
                        If WRChk Then 'OK_INPT_A_A(1次)の入力条件
                            If OCK.PID = Ecst._OnOff OrElse OCK.PID = Ecst._PI Then 'OKだと入力不可
                                Chk = False
                            Else
                                Chk = True
                            End If
                        Else
                            Chk = True
                        End If

                    Case 46
                        If WRChk Then 'OK_INPT_A_A(2次)の入力条件
                            ' Blocked unless OCK.PID is _PID, and also blocked when the sensor
                            ' value is 30 to 35 inclusive.
                            If OCK.PID <> Ecst._PID OrElse (29 < OCK.UDS.sensor AndAlso OCK.UDS.sensor < 36) Then
                                Chk = False '2次状態(ATSTAT)以外 またはWT Or ALARM(スタート入力可の状態)なら入力不可
                            Else
                                Chk = True
                            End If
                        Else
                            Chk = True
                        End If

                    Case Else
                        Chk = True
                End Select

            Case KmkR._OneKmk 'One点規定
                ' Here sCom, not nCom, picks the case. Partner sets are symmetric: 1, 2 and 6
                ' accept each other, and 3 with 9, 4 with 12 and 5 with 15 form pairs.
                Select Case sCom
                    Case 141
                        ' Same range test as in the RI branch, but nCom must also equal 141.
                        If (DataRD(iNo, 134) = "" OrElse 6 < DataRD(iNo, 134) AndAlso DataRD(iNo, 134) < 1000 OrElse 1003 < DataRD(iNo, 134)) AndAlso nCom = sCom Then
                            Chk = True
                        Else
                            Chk = False
                        End If
                    Case 1
                        Select Case nCom
                            Case sCom, 2, 6
                            Case Else
                                Chk = False
                        End Select
                    Case 2
                        Select Case nCom
                            Case sCom, 1, 6
                            Case Else
                                Chk = False
                        End Select
                    Case 3
                        Select Case nCom
                            Case sCom, 9
                            Case Else
                                Chk = False
                        End Select
                    Case 4
                        Select Case nCom
                            Case sCom, 12
                            Case Else
                                Chk = False
                        End Select
                    Case 5
                        Select Case nCom
                            Case sCom, 15
                            Case Else
                                Chk = False
                        End Select
                    Case 6
                        Select Case nCom
                            Case sCom, 1, 2
                            Case Else
                                Chk = False
                        End Select
                    Case 9
                        Select Case nCom
                            Case sCom, 3
                            Case Else
                                Chk = False
                        End Select
                    Case 12
                        Select Case nCom
                            Case sCom, 4
                            Case Else
                                Chk = False
                        End Select
                    Case 15
                        Select Case nCom
                            Case sCom, 5
                            Case Else
                                Chk = False
                        End Select
                    Case Else
                        ' Any other sCom allows only the identical command.
                        If nCom <> sCom Then Chk = False
                End Select

                ' Runs after the switch, so for sCom 139 it replaces the earlier result: only nCom
                ' 139 with WRChk set passes.
                If sCom = 139 Then
                    If nCom = 139 AndAlso WRChk Then
                        Chk = True
                    Else
                        Chk = False
                    End If
                End If

                ' Runs last, so without WRChk commands 131 and 132 pass even after the 139 rule
                ' rejected them. For example, sCom 139, nCom 131 and WRChk False returns True.
                If Not WRChk Then
                    If nCom = 131 OrElse nCom = 132 Then
                        Chk = True
                    End If
                End If

        End Select

        ' Branches never return early, so the value left after the last override decides the
        ' result.
        Return Chk
    End Function

End Class
