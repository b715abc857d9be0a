' Turns one channel's pattern data into the points and status flags drawn by the uct graph
' control, and handles this form's communication labels, its closing prompt and clicks on
' parameter labels. uctParaSet and uctParaSet1 run the same steps: choose a starting level S(0),
' fill S(1)–S(9) from the nine pattern entries at indices 6–30, clear unused trailing steps under
' certain status conditions, then call uct.ZikuReCal and uct.PaintImage. uctParaSet1 reads
' DataRD_copy instead of DataRD and hides the status markers while a copy or load is flagged.
' repeatnochange0 is shared state: the run branch writes it and the restart branch later reads it.
' BCSText_Click opens a setting dialog or a selection dialog for the clicked label and then calls
' uctParaSet to repaint.
Imports DorreZo
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------------------------
    Public Sub uctParaSet()
        ' S holds the ten points passed to uct.PaintImage. S(0) is the starting level and
        ' S(1)–S(9) are the levels after pattern steps 1–9. The constants assigned below are
        ' overwritten on every path before the paint call.
        Dim S(9) As Single                  '３段目が代表設定
        Dim i As Integer                   '左端0最大9
        Dim pnum As Integer                 'PTN数
        Dim INPTNo As Integer
        Dim SV2 As Boolean
        Dim SVset As Boolean
        Dim PEN As Boolean
        Dim SvMove As Boolean
        S(0) = 0
        S(1) = 100
        S(2) = 300                           'SP1
        S(3) = 300
        S(4) = 200                              'SP2
        S(5) = 200
        S(6) = -100
        S(7) = -100
        S(8) = -200                             'SPP
        S(9) = -200
        uct.SetValue = DataRD(ReadNo1, 72)                                'Pic_SV                                                                                              '設定値セット
        uct.DnScale = DataRD(ReadNo1, 73)
        ' A zero at index 126 selects the restart branch. Any other value selects the run branch,
        ' which also refreshes repeatnochange0.
        If DataRD(ReadNo1, 126) = 0 Then                                   '再起動
            If (STATUS2(ReadNo1) And Pend_bit) <> 0 Then                'ZPID
                If Val(DataRD(ReadNo1, 97)) <> 0 Then
                    ' Scans entries 30, 27, … 6 and takes the value one index below the highest
                    ' nonzero entry. For example, if index 12 is the highest nonzero entry, S(0) =
                    ' DataRD(ReadNo1, 11). The i = 6 case is reached only when index 6 is also
                    ' zero, and then index 95 is used, so S(0) is always assigned.
                    For i = 30 To 6 Step -3                      'PTN2~i
                        If DataRD(ReadNo1, i) <> 0 Then
                            S(0) = DataRD(ReadNo1, i - 1)
                            Exit For
                        ElseIf i = 6 Then
                            S(0) = DataRD(ReadNo1, 95)                       'PTN1
                            Exit For
                        End If
                    Next
                Else                                        'PTN1=0 で実行↑と同じ
                    ' repeatnochange0 keeps what index 97 held during the last run-branch call.
                    ' With index 97 now zero, the starting level depends on that earlier state.
                    If repeatnochange0 Then
                        For i = 30 To 6 Step -3                      'PTN2~i
                            If DataRD(ReadNo1, i) <> 0 Then
                                S(0) = DataRD(ReadNo1, i - 1)
                                Exit For
                            ElseIf i = 6 Then
                                S(0) = DataRD(ReadNo1, 95)                       'PTN1
                                Exit For
                            End If
                        Next
                    Else
                        S(0) = DataRD(ReadNo1, 95)                           'PTN1
                    End If

                End If
            Else
                ' Outside Pend, the starting level always comes from index 95.
                S(0) = DataRD(ReadNo1, 95)
            End If
        Else                                                                            '光運転
            ' The flag outlives this call and is read on the restart branch of later calls.
            If Val(DataRD(ReadNo1, 97)) = 0 Then                 '（０設定可能）
                repeatnochange0 = True
            Else
                repeatnochange0 = False
            End If

            For i = 30 To 6 Step -3                      'PTN2~i
                If DataRD(ReadNo1, i) <> 0 Then
                    S(0) = DataRD(ReadNo1, i - 1)
                    Exit For
                ElseIf i = 6 Then
                    S(0) = DataRD(ReadNo1, 95)                       'PTN1
                    Exit For
                End If
            Next
        End If
        pnum = 1
        ' Nine steps (6, 9, … 30) fill S(1)–S(9). A nonzero entry i takes the value at i-1, and a
        ' zero entry repeats the previous level. Example: DataRD(6)=10, DataRD(5)=50 and
        ' DataRD(9)=0 give S(1)=50 and S(2)=50.
        For i = 6 To 30 Step 3 'PTN1~30
            If DataRD(ReadNo1, i) = 0 Then
                S(pnum) = S(pnum - 1)
            Else
                S(pnum) = DataRD(ReadNo1, (i - 1))
            End If
            pnum = pnum + 1
        Next
        '代表設定
        INPTNo = 9
        ' When index 126 is at least index 97, trailing steps are cleared unless the channel is
        ' stopped with a nonzero index 97. The empty Then block means nothing is cleared in that
        ' case.
        If Val(DataRD(ReadNo1, 126)) >= Val(DataRD(ReadNo1, 97)) Then
            If ((STATUS2(ReadNo1) And run_bit) = 0) AndAlso (Val(DataRD(ReadNo1, 97)) <> 0) Then
            Else
                ' Each trailing zero entry clears one point from the end: 30 clears S(9), 27
                ' clears S(8), and so on, stopping at the first nonzero entry. If only 6 and 9 are
                ' nonzero, S(3)–S(9) become 0. There are at most nine clears, so INPTNo never goes
                ' below 0 and S(0) is never cleared.
                For i = 30 To 6 Step -3                     ' ~PTN10
                    If DataRD(ReadNo1, i) <> 0 Then
                        Exit For
                    Else
                        S(INPTNo) = 0
                        INPTNo = INPTNo - 1
                    End If
                Next
            End If
        Else
            ' On this side the same trim runs only when MonStat has the value-8 bit set and the
            ' channel is both stopped and in Pend.
            If ((MonStat And 8) <> 0) AndAlso ((STATUS2(ReadNo1) And run_bit) = 0) AndAlso ((STATUS2(ReadNo1) And Pend_bit) <> 0) Then
                For i = 30 To 6 Step -3                     ' ~PTN10
                    If DataRD(ReadNo1, i) <> 0 Then
                        Exit For
                    Else
                        S(INPTNo) = 0
                        INPTNo = INPTNo - 1
                    End If
                Next
            End If
        End If

        ' ZikuReCal runs after SetValue and DnScale are assigned and before PaintImage.
        uct.ZikuReCal()
        ' pnum is reused here for the count at index 125, and PaintImage receives one less. A
        ' count of 3 passes 2, and a count of 0 passes -1.
        pnum = DataRD(ReadNo1, 125)
        SV2 = False                                                ' 1999/08/25追加
        SVset = False
        PEN = False
        SvMove = False
        ' Each flag mirrors one STATUS2 bit of the channel. The checks are independent, so several
        ' flags can be True together.
        If (STATUS2(ReadNo1) And run_bit) <> 0 Then
            SV2 = True
        End If
        If (STATUS2(ReadNo1) And wait_bit) <> 0 Then
            SVset = True
        End If
        If (STATUS2(ReadNo1) And Pend_bit) <> 0 Then
            PEN = True
        End If
        If (STATUS2(ReadNo1) And hold_bit) <> 0 Then
            SvMove = True
        End If
        uct.PaintImage(S, pnum - 1, SV2, SVset, SvMove, PEN) 'Falseは定周期の場合のSV移動中
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    '   パラメータセットプログラム No.2                                            CVSの複写表示用 2014/08/21
    '----------------------------------------------------------------------------------------------------------------------
    Public Sub uctParaSet1()
        Dim S(9) As Single
        Dim i As Integer            '左端0最大9
        Dim pnum As Integer         'PTN数
        Dim INPTNo As Integer
        Dim SV2 As Boolean
        Dim SVset As Boolean
        Dim SvMove As Boolean
        Dim PEN As Boolean
        S(0) = 0
        S(1) = 100
        S(2) = 300                  'SP1
        S(3) = 300
        S(4) = 200                  'SP2
        S(5) = 200
        S(6) = -100
        S(7) = -100
        S(8) = -200                 'SPP
        S(9) = -200
        ' The steps match uctParaSet, but every parameter read comes from DataRD_copy. STATUS2,
        ' MonStat and repeatnochange0 are still the live shared values, so this routine also
        ' rewrites repeatnochange0 on its run branch.
        uct.SetValue = DataRD_copy(ReadNo1, 72)         'Pic_SV                   '設定値セット
        uct.DnScale = DataRD_copy(ReadNo1, 73)
        If DataRD_copy(ReadNo1, 126) = 0 Then          '再起動
            If (STATUS2(ReadNo1) And Pend_bit) <> 0 Then            'ZPID
                If Val(DataRD_copy(ReadNo1, 97)) <> 0 Then
                    For i = 30 To 6 Step -3          'PTN2~i
                        If DataRD_copy(ReadNo1, i) <> 0 Then
                            S(0) = DataRD_copy(ReadNo1, i - 1)
                            Exit For
                        ElseIf i = 6 Then
                            S(0) = DataRD_copy(ReadNo1, 95)      'PTN1
                            Exit For
                        End If
                    Next
                Else                                        'PTN1=0 で実行↑と同じ
                    If repeatnochange0 Then
                        For i = 30 To 6 Step -3          'PTN2~i
                            If DataRD_copy(ReadNo1, i) <> 0 Then
                                S(0) = DataRD_copy(ReadNo1, i - 1)
                                Exit For
                            ElseIf i = 6 Then
                                S(0) = DataRD_copy(ReadNo1, 95)      'PTN1
                                Exit For
                            End If
                        Next
                    Else
                        S(0) = DataRD_copy(ReadNo1, 95)          'PTN1
                    End If

                End If
            Else
                S(0) = DataRD_copy(ReadNo1, 95)
            End If
        Else                                                        '光運転
            If Val(DataRD_copy(ReadNo1, 97)) = 0 Then          '（０設定可能）
                repeatnochange0 = True
            Else
                repeatnochange0 = False
            End If

            For i = 30 To 6 Step -3                      'PTN2~i
                If DataRD_copy(ReadNo1, i) <> 0 Then
                    S(0) = DataRD_copy(ReadNo1, i - 1)
                    Exit For
                ElseIf i = 6 Then
                    S(0) = DataRD_copy(ReadNo1, 95)
                    Exit For
                End If
            Next
        End If
        pnum = 1

        For i = 6 To 30 Step 3 'PTN1~30
            If DataRD_copy(ReadNo1, i) = 0 Then
                S(pnum) = S(pnum - 1)
            Else
                S(pnum) = DataRD_copy(ReadNo1, (i - 1))
            End If
            pnum = pnum + 1
        Next
        ' ###########################################################################
        '               代表設定
        ' ###########################################################################
        INPTNo = 9
        ' The trim conditions read index 126 and index 97 from the copy but the run and Pend bits
        ' from the live STATUS2.
        If Val(DataRD_copy(ReadNo1, 126)) >= Val(DataRD_copy(ReadNo1, 97)) Then
            If ((STATUS2(ReadNo1) And run_bit) = 0) AndAlso (Val(DataRD_copy(ReadNo1, 97)) <> 0) Then
            Else
                For i = 30 To 6 Step -3
                    If DataRD_copy(ReadNo1, i) <> 0 Then
                        Exit For
                    Else
                        S(INPTNo) = 0
                        INPTNo = INPTNo - 1
                    End If
                Next
            End If

        Else
            If ((MonStat And 8) <> 0) AndAlso ((STATUS2(ReadNo1) And run_bit) = 0) AndAlso ((STATUS2(ReadNo1) And Pend_bit) <> 0) Then
                For i = 30 To 6 Step -3
                    If DataRD_copy(ReadNo1, i) <> 0 Then
                        Exit For
                    Else
                        S(INPTNo) = 0
                        INPTNo = INPTNo - 1
                    End If
                Next
            End If
        End If

        uct.ZikuReCal()
        pnum = DataRD_copy(ReadNo1, 125)
        SV2 = False                         '            1999/08/25追加
        SVset = False
        PEN = False
        SvMove = False
        If (STATUS2(ReadNo1) And run_bit) <> 0 Then
            ' Each status flag is forced False while Copytflg or LoadflgCH is set for the channel.
            ' The copied display therefore shows no run, wait, Pend or hold marker during a copy
            ' or load.
            If Copytflg(ReadNo1) Or LoadflgCH(ReadNo1) Then
                SV2 = False
            Else
                SV2 = True
            End If
        End If

        If (STATUS2(ReadNo1) And wait_bit) <> 0 Then
            If Copytflg(ReadNo1) Or LoadflgCH(ReadNo1) Then
                SVset = False
            Else
                SVset = True
            End If
        End If

        If (STATUS2(ReadNo1) And Pend_bit) <> 0 Then
            If Copytflg(ReadNo1) Or LoadflgCH(ReadNo1) Then
                PEN = False
            Else
                PEN = True
            End If
        End If

        If (STATUS2(ReadNo1) And hold_bit) <> 0 Then
            If Copytflg(ReadNo1) Or LoadflgCH(ReadNo1) Then
                SvMove = False
            Else
                SvMove = True
            End If
        End If

        uct.PaintImage(S, pnum - 1, SV2, SVset, SvMove, PEN) 'Falseは定周期の場合のSV移動中
        '-------------------------------------------------------END
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '       SV保持中？
    '----------------------------------------------------------------------------------------------------------------------
    Public Function SVHoldChk() As Boolean
        ' Assigning 0 or 1 to the Boolean result converts to False or True. The result is True
        ' only when the hold bit is set in STATUS2 for the shown channel.
        SVHoldChk = 0
        If (STATUS2(ReadNo1) And hold_bit) <> 0 Then
            SVHoldChk = 1
        End If
    End Function
    '----------------------------------------------------------------------------------------------------------------------
    '       PEND中？
    '----------------------------------------------------------------------------------------------------------------------
    Public Function PENDChk() As Boolean

        ' Same pattern as SVHoldChk, but tests Pend_bit.
        PENDChk = 0

        If (STATUS2(ReadNo1) And Pend_bit) <> 0 Then
            PENDChk = 1
        End If
    End Function

    '----------------------------------------------------------------------------------------------------------------------
    '   コミュニケーションラベル生成
    '   Input   : None
    '   Return  : None
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub CommGroup_Make()
        Dim i As Integer

        ' ReDim to upper bound 8 gives nine elements, and the loop below creates labels for
        ' indices 0–7.
        ReDim Label_Comm(8)

        For i = 0 To 7
            Label_Comm(i) = New Label
            With Label_Comm(i)
                .Name = "TextBox_Comm" & i.ToString()
                .TabIndex = i
                .Tag = i.ToString()
                .Font = New Font("MS UI Gothic", 10)
                ' The first four labels are captions in a left column at tops 24, 48, 72 and 96.
                ' The other four are bordered white value boxes at x 190, each sharing the top of
                ' caption i-4, so box 4 sits beside caption 0. The ascending loop creates each
                ' caption before its box reads the caption's Top.
                If i < 4 Then
                    ' TopPos and LeftPos are form-level fields used as scratch here, so any
                    ' earlier values are overwritten.
                    TopPos = 24 + 24 * i
                    LeftPos = 10
                    .Location = New Point(LeftPos, TopPos)
                    .BorderStyle = BorderStyle.None
                    .TextAlign = ContentAlignment.MiddleLeft
                    ' Caption texts come from the resources CommTxt000 to CommTxt003, the index
                    ' formatted to three digits.
                    .Text = My.Resources.ResourceManager.GetString("CommTxt" & Format(i, "000"))
                    .Size = New Point(170, 20)
                Else
                    .BorderStyle = BorderStyle.FixedSingle
                    .TextAlign = ContentAlignment.MiddleLeft
                    .BackColor = Color.White
                    .AutoSize = False                                       'サイズ変更可能かどうか?
                    .Size = New Point(140, 20)
                    TopPos = Label_Comm(i - 4).Top
                    LeftPos = 190
                    .Location = New Point(LeftPos, TopPos)
                End If
            End With
            ' Locations are relative to the comgrb group box that receives each label.
            comgrb.Controls.Add(Label_Comm(i))
        Next

    End Sub


    Private Sub MainDisp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Saveflg As String

        Beep()
        ' Yes saves the settings and ends through Monitor_end. No sets e.Cancel, which keeps the
        ' form open.
        Saveflg = CStr(MsgBox(My.Resources.msgbox003, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.msgbox004))
        If Saveflg = vbYes Then
            Try
                ' If XMLWrite throws, Demo_Flg and savecomset1 are skipped. The exception is
                ' shown and Monitor_end still closes the port and ends the program.
                _graphSystemInfor.XMLWrite()
                ' Demo_Flg follows the checkbox CB_1, whose state the settings dialog keeps in Kidou.
                Demo_Flg = (Kidou = 1)
                Comchk.savecomset1()                                                                        ' ###0066↓↓
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, My.Resources.msg000)
            End Try
            Monitor_end()

        Else
            e.Cancel = True
        End If
    End Sub



    ''' <summary>
    ''' バーグラフのラベルがクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub BCSText_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nGrp As Short
        Dim HTxt As String                                                                              'ラベルの名前の格納
        Dim lbno As UShort

        ' The cell belongs to the shown channel. Nothing opens while it reports an online error.
        SetNo = ReadNo1
        If onlining_error(SetNo) Then
            MsgBox(My.Resources.msgbox061, MsgBoxStyle.OkOnly, My.Resources.msg000)
            Return
        End If

        HTxt = CType(sender, Label).Name
        ' Mid is 1-based, so characters 9–11 of the label name give its number. A name whose ninth
        ' to eleventh characters are 007 yields 7. Data and caption arrays are indexed with lbno -
        ' 1.
        lbno = Val(Mid(HTxt, 9, 3))                                                     'No.を求める

        ' Bits 8–12 of the label's Com_Sbt entry are masked and passed to Header.RollRight with 8.
        ' A result of 0 opens the setting dialog Subdisp_set, and any other result opens the
        ' selection dialog SubDisp_Select.
        nGrp = Header.RollRight(Com_Sbt(lbno) And &H1F00, 8)                                       '小数点の取り出し


        Select Case nGrp
            Case 0
                ' The dialog is closed before its controls are refilled and shown again below, so
                ' a click while it is open reloads it for the newly clicked label.
                Subdisp_set.Close()                                                                     'バーグラフをクリックした時は、設定変更を行う
                chart_set = 0
                ' Bit &H2000 of Com_Sbt selects minute:second entry. When the bit is clear, the
                ' single entry box txtSetDisp is used.
                Select Case Com_Sbt(lbno) And &H2000
                    Case &H2000                                                                                 '時分秒入力
                        Subdisp_set.txtMin.Visible = True
                        Subdisp_set.txtSec.Visible = True
                        Subdisp_set.txtSetDisp.Visible = False
                        Subdisp_set.lblNiten.Visible = True
                        Select Case lbno
                            ' Labels 7, 10, … 31 map to data indices 6, 9, … 30, the pattern
                            ' entries that uctParaSet tests for nonzero. These entries may hold
                            ' -1, which is shown as dashes.
                            Case 7, 10, 13, 16, 19, 22, 25, 28, 31
                                '本方 Ptnno,PtnTimeは-1 に設定可なので、別処理
                                If DataRD(SetNo, lbno - 1) = -1 Then

                                    Subdisp_set.lblValue.Text = "---- " & BCSLbl(lbno - 1).Text
                                    Subdisp_set.txtValue.Text = CStr(-1)
                                    Subdisp_set.txtMin.Text = "--"                                  '２桁にする
                                    Subdisp_set.txtSec.Text = "--"
                                Else
                                    Subdisp_set.lblValue.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), False) & " " & BCSLbl(lbno - 1).Text
                                    ' :の左側が分、右側が秒のテキストボックスを作ることが必要
                                    Subdisp_set.txtMin.Text = Format(DataRD(SetNo, lbno - 1) \ 60, "00")
                                    ' The stored value is a number of seconds: 125 gives "02" in
                                    ' txtMin and "05" in txtSec, while txtValue keeps the raw
                                    ' value.
                                    Subdisp_set.txtSec.Text = Format(DataRD(SetNo, lbno - 1) Mod 60, "00")
                                    Subdisp_set.txtValue.Text = (DataRD(SetNo, lbno - 1)).ToString
                                End If
                                ' Only these pattern labels enable cmdtimebut. Every other
                                ' time-entry label disables it.
                                Subdisp_set.cmdtimebut.Enabled = True
                            Case Else
                                Subdisp_set.lblValue.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), False) & " " & BCSLbl(lbno - 1).Text
                                ' :の左側が分、右側が秒のテキストボックスを作ることが必要
                                Subdisp_set.txtMin.Text = Format(DataRD(SetNo, lbno - 1) \ 60, "00")
                                Subdisp_set.txtSec.Text = Format(DataRD(SetNo, lbno - 1) Mod 60, "00")
                                Subdisp_set.txtValue.Text = (DataRD(SetNo, lbno - 1)).ToString
                                Subdisp_set.cmdtimebut.Enabled = False

                        End Select
                        Subdisp_set.lblRange.Text = Header.MakeHani(lbno)
                        Subdisp_set.txtnCom.Text = lbno.ToString
                        Subdisp_set.cmdSign.Enabled = False
                        Subdisp_set.cmdTen.Enabled = False
                        Subdisp_set.txtMin.Select()
                        Subdisp_set.txtMin.Modified = True

                    Case 0                                                                                    '小数点入力
                        'クリックされた時設定値を表示
                        Subdisp_set.txtMin.Visible = False
                        Subdisp_set.txtSec.Visible = False
                        Subdisp_set.txtSetDisp.Visible = True
                        Subdisp_set.lblNiten.Visible = False
                        Select Case lbno
                            Case 39, 51
                                'MgLm,MiLmの小数点
                                If DataRD(SetNo, lbno - 1) = 0 Then                                         '0.5固定
                                    Subdisp_set.lblValue.Text = "0.5 " & BCSLbl(lbno - 1).Text
                                    Subdisp_set.txtValue.Text = "0.5"
                                    Subdisp_set.txtSetDisp.Text = "0.5"
                                Else
                                    Subdisp_set.lblValue.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), False) & " " & BCSLbl(lbno - 1).Text
                                    Subdisp_set.txtValue.Text = (DataRD(SetNo, lbno - 1)).ToString
                                    Subdisp_set.txtSetDisp.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), True)
                                End If

                                Subdisp_set.lblRange.Text = Header.MakeHani(lbno)
                                Subdisp_set.cmdTen.Enabled = True

                            Case Else
                                Subdisp_set.lblValue.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), False) & " " & BCSLbl(lbno - 1).Text
                                Subdisp_set.lblRange.Text = Header.MakeHani(lbno)
                                ' The decimal-point key is enabled only when OCK.SHI.DigitSet is
                                ' nonzero, and the sign key only when OCK.SHI.LowSet is negative.
                                ' Neither value is set in this routine.
                                Subdisp_set.cmdTen.Enabled = OCK.SHI.DigitSet <> 0
                                Subdisp_set.txtValue.Text = (DataRD(SetNo, lbno - 1)).ToString
                                Subdisp_set.txtSetDisp.Text = Header.MakeText(lbno, DataRD(SetNo, lbno - 1), True)
                        End Select
                        Subdisp_set.txtnCom.Text = lbno.ToString
                        Subdisp_set.cmdSign.Enabled = IIf(OCK.SHI.LowSet >= 0, False, True)
                        Subdisp_set.txtSetDisp.Select()

                        ' The entry box gets focus and is marked Modified before the user types
                        ' anything.
                        Subdisp_set.txtSetDisp.Modified = True
                        Subdisp_set.cmdtimebut.Enabled = False

                End Select

                ' Show is modeless, so it returns at once. The uctParaSet call at the end
                ' therefore repaints from the current data, not from a value entered in the
                ' dialog.
                Subdisp_set.Show()

            Case Else
                SubDisp_Select.Close()
                ' The selection dialog is closed, filled with the raw value, the range text and
                ' the label number, and shown again.
                SubDisp_Select.TxtValue.Text = DataRD(SetNo, lbno - 1)
                SubDisp_Select.GrBoxName.Text = Header.MakeHani(lbno)
                SubDisp_Select.TxtnCom.Text = lbno.ToString
                If Subdisp_set.Visible Then
                    ' closesubdisp_set_flg is True only for the duration of this Close call and is
                    ' cleared right after it.
                    closesubdisp_set_flg = True
                    Subdisp_set.Close()
                    closesubdisp_set_flg = False
                End If
                SubDisp_Select.Show()
        End Select

        'PICTヘの反映
        uctParaSet()

    End Sub
End Class
