''' <summary>
''' Lets the user view and edit serial communication settings, a server maximum-connection count and
''' a new-start flag. On load, each stored value is read with GetSetting and mapped to a combo
''' index, with a default index for anything unrecognised. On OK, the control values are checked,
''' replaced by those same defaults when invalid, copied into the shared PortPr fields and Kidou,
''' and passed to Header.Comchk.savecomset1 before the form closes. ComHancoChk compares the
''' controls with the stored values so OK can ask first during monitoring or demo mode. BtnOKFlg
''' tells the closing handler whether the close came from OK.
''' </summary>
Public Class SubDisp_Com

    ''' <summary>
    ''' Set to True by OK just before Close, and to False by Cancel in the monitoring case.
    ''' FormClosing reads it to tell an accepted close from any other close, such as the window's
    ''' close box. It starts False, so a close before any OK is treated as not accepted.
    ''' </summary>
    Private BtnOKFlg As Boolean '修正 2010/03/22

#Region "フォーム動作"

    '-----------------------------------------------------------------------------------
    '　処理説明：フォームロード、PC内の通信条件をチェックし、デフォルトで表示する
    '      引数：なし
    '    戻り値：なし
    '-----------------------------------------------------------------------------------
    Private Sub SubDisp_Com_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TalvilioReg holds each raw text value read back by GetSetting in turn, and det holds the
        ' retry count as a number.
        Dim TalvilioReg As String
        Dim det As Short

        ' Captions come from the resource strings, so the labels follow the resources rather than
        ' the designer text.
        Me.Text = My.Resources.msg034
        comlbl.Text = My.Resources.CommTxt000
        speedlbl.Text = My.Resources.CommTxt001
        databitlbl.Text = My.Resources.CommTxt009
        paritylbl.Text = My.Resources.CommTxt006
        stoplbl.Text = My.Resources.CommTxt003
        timeoutlbl.Text = My.Resources.CommTxt007
        standbylbl.Text = My.Resources.CommTxt008
        retrylbl.Text = My.Resources.CommTxt010
        BtnCancel.Text = My.Resources.msg035
        CB_1.Text = My.Resources.CommTxt011
        ConnectMax.Text = My.Resources.msg121

        'ポート
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Port", "COM1")
        ' Each Select below maps stored text to a position in the combo list, so the list order
        ' and these cases must change together. An unknown or hand-edited value falls back to a
        ' default index instead of raising an error; for example, "COM9" shows index 0.
        Select Case TalvilioReg
            Case "COM1"
                CmbPort.SelectedIndex = 0
            Case "COM2"
                CmbPort.SelectedIndex = 1
            Case "COM3"
                CmbPort.SelectedIndex = 2
            Case "COM4"
                CmbPort.SelectedIndex = 3
            Case "COM5"
                CmbPort.SelectedIndex = 4
            Case "COM6"
                CmbPort.SelectedIndex = 5
            Case "COM7"
                CmbPort.SelectedIndex = 6
            Case "COM8"
                CmbPort.SelectedIndex = 7
            Case Else
                CmbPort.SelectedIndex = 0
        End Select

        'ボーレート
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Speed", "9600")
        ' Only the three listed rates are recognised, and any other stored rate selects index 0,
        ' the "9600" position.
        Select Case TalvilioReg
            Case "9600"
                CmbSpeed.SelectedIndex = 0
            Case "19200"
                CmbSpeed.SelectedIndex = 1
            Case "38400"
                CmbSpeed.SelectedIndex = 2
            Case Else
                CmbSpeed.SelectedIndex = 0
        End Select

        'データビット
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Databit", "7")
        ' Stored data bits other than "7" or "8" select index 0, the same as the "7" default.
        Select Case TalvilioReg
            Case "7"
                CmbDatabit.SelectedIndex = 0
            Case "8"
                CmbDatabit.SelectedIndex = 1
            Case Else
                CmbDatabit.SelectedIndex = 0
        End Select

        'パリティビット
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Parity", 2)
        ' Parity is stored as a number, and the list runs in reverse: stored 2 shows index 0, 1
        ' shows index 1, and 0 shows index 2. This matches the OK handler writing 2 for "EVEN", 1
        ' for "ODD" and 0 for "NONE", so the default 2 selects "EVEN".
        Select Case TalvilioReg
            Case 0
                CmbParity.SelectedIndex = 2
            Case 1
                CmbParity.SelectedIndex = 1
            Case 2
                CmbParity.SelectedIndex = 0
            Case Else
                CmbParity.SelectedIndex = 0
        End Select

        'ストップビット
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Stopbit", "1")
        ' Stop bits other than "1" or "2" select index 0, the "1" position.
        Select Case TalvilioReg
            Case "1"
                CmbStopbit.SelectedIndex = 0
            Case "2"
                CmbStopbit.SelectedIndex = 1
            Case Else
                CmbStopbit.SelectedIndex = 0
        End Select

        'タイムアウト
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Timeout", "800")
        ' An unmatched timeout, such as "850", selects index 7, the same position the "800"
        ' default lands on.
        Select Case TalvilioReg
            Case "100"
                CmbTimeout.SelectedIndex = 0
            Case "200"
                CmbTimeout.SelectedIndex = 1
            Case "300"
                CmbTimeout.SelectedIndex = 2
            Case "400"
                CmbTimeout.SelectedIndex = 3
            Case "500"
                CmbTimeout.SelectedIndex = 4
            Case "600"
                CmbTimeout.SelectedIndex = 5
            Case "700"
                CmbTimeout.SelectedIndex = 6
            Case "800"
                CmbTimeout.SelectedIndex = 7
            Case "900"
                CmbTimeout.SelectedIndex = 8
            Case "1000"
                CmbTimeout.SelectedIndex = 9
            Case "1100"
                CmbTimeout.SelectedIndex = 10
            Case "1200"
                CmbTimeout.SelectedIndex = 11
            Case "1300"
                CmbTimeout.SelectedIndex = 12
            Case "1400"
                CmbTimeout.SelectedIndex = 13
            Case "1500"
                CmbTimeout.SelectedIndex = 14
            Case "2000"
                CmbTimeout.SelectedIndex = 15
            Case "3000"
                CmbTimeout.SelectedIndex = 16
            Case "4000"
                CmbTimeout.SelectedIndex = 17
            Case Else
                CmbTimeout.SelectedIndex = 7
        End Select

        'スタンバイディレイ
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "Send", "0")
        ' The standby delay values map to indexes 0 to 12, and the "0" default and any unknown
        ' value select index 0.
        Select Case TalvilioReg
            Case "0"
                CmbSend.SelectedIndex = 0
            Case "10"
                CmbSend.SelectedIndex = 1
            Case "20"
                CmbSend.SelectedIndex = 2
            Case "30"
                CmbSend.SelectedIndex = 3
            Case "40"
                CmbSend.SelectedIndex = 4
            Case "50"
                CmbSend.SelectedIndex = 5
            Case "60"
                CmbSend.SelectedIndex = 6
            Case "70"
                CmbSend.SelectedIndex = 7
            Case "80"
                CmbSend.SelectedIndex = 8
            Case "90"
                CmbSend.SelectedIndex = 9
            Case "100"
                CmbSend.SelectedIndex = 10
            Case "200"
                CmbSend.SelectedIndex = 11
            Case "300"
                CmbSend.SelectedIndex = 12
            Case Else
                CmbSend.SelectedIndex = 0
        End Select

        'リトライ回数
        det = Val(GetSetting(REGNAME1, "SWM-BCx201M", "Retry", "3"))
        ' The stored retry count is one higher than its combo index, so it is shifted down here.
        ' For example, the default "3" becomes 2 and selects index 2, while a stored "0" or
        ' non-numeric text gives -1 and is clamped to 0.
        det = det - 1
        If det < 0 Then det = 0

        ' Counts from 1 to 10 select indexes 0 to 9. Anything larger selects the last index, 10;
        ' for example, 15 gives 14 and lands there.
        Select Case det
            Case 0
                CmbRetry.SelectedIndex = 0
            Case 1
                CmbRetry.SelectedIndex = 1
            Case 2
                CmbRetry.SelectedIndex = 2
            Case 3
                CmbRetry.SelectedIndex = 3
            Case 4
                CmbRetry.SelectedIndex = 4
            Case 5
                CmbRetry.SelectedIndex = 5
            Case 6
                CmbRetry.SelectedIndex = 6
            Case 7
                CmbRetry.SelectedIndex = 7
            Case 8
                CmbRetry.SelectedIndex = 8
            Case 9
                CmbRetry.SelectedIndex = 9
            Case Else
                CmbRetry.SelectedIndex = 10
        End Select

        ' 修正 2010/05/14
        'サーバー最大接続数
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "MaxNo", "1") '1はダミー
        ' Only stored text between "1" and "95" is copied into the numeric control, and anything
        ' else makes it show 1.
        If (TalvilioReg >= "1") AndAlso (TalvilioReg <= "95") Then
            numMaxConnect.Value = TalvilioReg
        Else
            numMaxConnect.Value = 1
        End If

        '新規起動フラグ
        TalvilioReg = GetSetting(REGNAME1, "SWM-BCx201M", "NewKidou", "0")
        ' The stored text is compared with 0 and 1 as numbers, and any other value leaves the
        ' checkbox in its designer state.
        Select Case TalvilioReg
            Case 0
                CB_1.Checked = False
            Case 1
                CB_1.Checked = True
        End Select

    End Sub
    '-----------------------------------------------------------------------------------
    '　処理説明：通信条件がPCからサーバーに送信されていない場合にTrueを返す
    '      引数：なし
    '    戻り値：In　　=パソコ通信条件が一致している場合      =False
    '          :Out    =パソコ通信条件が一致していない場合     =True
    '-----------------------------------------------------------------------------------
    Friend Function ComHancoChk() As Boolean
        ' Returns True when any control differs from its stored value; the OK handler uses this to
        ' ask before applying new settings during monitoring or demo mode. Every check runs even
        ' after a mismatch, and each one can only set the result to True, so the order of the
        ' checks does not affect the outcome.
        Dim Parity As Integer
        Dim ParityStr As String
        Dim Retry As Integer

        ComHancoChk = False

        '---< ポート >---
        If CmbPort.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Port", "") Then
            ComHancoChk = True
        End If

        '---< スピード >---
        If CmbSpeed.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Speed", "") Then
            ComHancoChk = True
        End If

        '---< データビット >---
        If CmbDatabit.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Databit", "") Then
            ComHancoChk = True
        End If

        '---< パリティビット >---
        Parity = GetSetting(REGNAME1, "SWM-BCx201M", "Parity", "")
        ' Parity is stored as a number while the combo shows text, so the stored number is turned
        ' into the list text before comparing. A number outside 0 to 2 leaves an empty string,
        ' which counts as a difference unless the combo text is also empty.
        ParityStr = ""
        Select Case Parity
            Case 0
                ParityStr = "NONE"
            Case 1
                ParityStr = "ODD"
            Case 2
                ParityStr = "EVEN"
        End Select
        If CmbParity.Text <> ParityStr Then
            ComHancoChk = True
        End If

        '---< ストップビット >---
        If CmbStopbit.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Stopbit", "") Then
            ComHancoChk = True
        End If

        '---< タイムアウト >---
        If CmbTimeout.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Timeout", "") Then
            ComHancoChk = True
        End If

        '---< スタンバイディレイ >---
        If CmbSend.Text <> GetSetting(REGNAME1, "SWM-BCx201M", "Send", "") Then
            ComHancoChk = True
        End If

        '---< リトライ >---
        Retry = GetSetting(REGNAME1, "SWM-BCx201M", "Retry", "")
        ' The combo text is compared with the stored count minus one, the same offset the load
        ' handler applies. For a stored 3, the combo must show 2 to count as unchanged.
        If CmbRetry.Text <> (Retry - 1) Then
            ComHancoChk = True
        End If

        '---< 新規起動フラグ--->
        If CB_1.Checked <> GetSetting(REGNAME1, "SWM-BCx201M", "NewKidou", "") Then
            ComHancoChk = True
        End If

        '------ ' 修正 2010/05/14 V1.0.0.1
        ' -- サーバー最大接続数 --
        If numMaxConnect.Value <> GetSetting(REGNAME1, "SWM-BCx201M", "MaxNo", "") Then
            ComHancoChk = True
        End If

    End Function
    '-----------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------
    '　処理説明：OK・キャンセルボタン押下時の処理
    '      引数：obj　= 呼び出し元情報
    '            e      = イベント
    '    戻り値：なし
    '-----------------------------------------------------------------------------------
    Private Sub MyBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click, BtnOk.Click

        ' OK and Cancel share this handler, and sender decides which path runs.
        If sender Is BtnOk Then

            ' 修正 2010/03/22
            MainDisp.Show()
            ' MainDisp is shown and brought forward before any question or save. It is therefore
            ' already visible when Me.Close raises FormClosing, which then skips the quit prompt
            ' used for the hidden-main-window case.
            MainDisp.Activate()
            MainDisp.BringToFront()

            ' The change confirmation is asked only while monitoring or in demo mode; otherwise
            ' the new settings are applied without asking.
            If (Header.Monitor_Sflg = True) Or (Header.Demo_Flg = True) Then
                If ComHancoChk() = True Then
                    ' Cancel leaves the dialog open with nothing saved.
                    If MsgBox(My.Resources.msg123, MsgBoxStyle.OkCancel, My.Resources.msg000) = MsgBoxResult.Cancel Then Exit Sub
                End If
            End If

            ' Protocol is set to 0 on every OK, since the dialog offers no protocol choice.
            PortPr.Protocol = 0 ' プロトコール

            'ポート
            If CmbPort.Text = "" Then
                ' Each block below falls back to the same default the load handler uses when a
                ' value is empty or invalid, and writes that default back into the control so the
                ' form shows what was applied. Here, empty port text becomes "COM1".
                CmbPort.Text = "COM1"
                PortPr.Port = "COM1"
            Else
                PortPr.Port = CmbPort.Text
            End If

            'ボーレート
            If CmbSpeed.Text = "" Then
                ' Empty speed text selects index 0 and applies "9600".
                CmbSpeed.SelectedIndex = 0
                PortPr.Speed = "9600"
            Else
                PortPr.Speed = CmbSpeed.Text
            End If

            '---< データビット >---
            Select Case Val(CmbDatabit.Text)
                ' Data bits, stop bits, timeout, standby delay and retry accept typed digits, so
                ' their text can hold values not in the list. Val turns empty text into 0, which
                ' falls to the default 7 here, and a typed "9" is replaced by 7 as well.
                Case 7 To 8
                    PortPr.Databit = CmbDatabit.Text
                Case Else
                    CmbDatabit.Text = 7
                    PortPr.Databit = 7
            End Select

            'パリティビット
            If CmbParity.Text = "" Then
                CmbParity.Text = "EVEN"
                PortPr.Parity = 2
            Else
                ' Typing is blocked for parity, so its text comes from the list. Text matching
                ' none of the three cases leaves PortPr.Parity unchanged.
                Select Case CmbParity.Text
                    Case "EVEN"
                        PortPr.Parity = 2
                    Case "ODD"
                        PortPr.Parity = 1
                    Case "NONE"
                        PortPr.Parity = 0
                End Select
            End If

            '---< ストップビット >---
            Select Case Val(CmbStopbit.Text)
                ' A typed "12" gives 12, which is outside 1 to 2, so it is reset to 1.
                Case 1 To 2
                    PortPr.Stopbit = CmbStopbit.Text
                Case Else
                    CmbStopbit.Text = 1
                    PortPr.Stopbit = 1
            End Select

            'タイムアウト
            Select Case CmbTimeout.Text
                ' Only the listed timeouts are kept, passed through as text. A typed "850" is
                ' replaced by index 7 and 800.
                Case "100"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "200"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "300"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "400"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "500"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "600"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "700"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "800"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "900"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1000"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1100"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1200"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1300"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1400"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "1500"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "2000"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "3000"
                    PortPr.TimeOut = CmbTimeout.Text
                Case "4000"
                    PortPr.TimeOut = CmbTimeout.Text
                Case Else
                    CmbTimeout.SelectedIndex = 7
                    PortPr.TimeOut = 800
            End Select

            'スタンバイディレイ
            Select Case CmbSend.Text
                ' Only the listed standby delays are kept; any other text, such as "15", resets to
                ' index 0 and 0.
                Case "0"
                    PortPr.Sendwait = CmbSend.Text
                Case "10"
                    PortPr.Sendwait = CmbSend.Text
                Case "20"
                    PortPr.Sendwait = CmbSend.Text
                Case "30"
                    PortPr.Sendwait = CmbSend.Text
                Case "40"
                    PortPr.Sendwait = CmbSend.Text
                Case "50"
                    PortPr.Sendwait = CmbSend.Text
                Case "60"
                    PortPr.Sendwait = CmbSend.Text
                Case "70"
                    PortPr.Sendwait = CmbSend.Text
                Case "80"
                    PortPr.Sendwait = CmbSend.Text
                Case "90"
                    PortPr.Sendwait = CmbSend.Text
                Case "100"
                    PortPr.Sendwait = CmbSend.Text
                Case "200"
                    PortPr.Sendwait = CmbSend.Text
                Case "300"
                    PortPr.Sendwait = CmbSend.Text
                Case Else
                    CmbSend.SelectedIndex = 0
                    PortPr.Sendwait = 0
            End Select

            'リトライ回数
            Select Case Val(CmbRetry.Text)
                Case 0 To 10
                    ' The count written is the selected index plus one, not the typed text, so
                    ' index 2 writes "3" and matches the load handler's minus-one offset. Text
                    ' outside 0 to 10, such as "25", resets to index 2 and 3.
                    PortPr.Retry = Format(CmbRetry.SelectedIndex + 1)
                Case Else
                    CmbRetry.SelectedIndex = 2
                    PortPr.Retry = 3
            End Select

            'サーバー最大接続数
            PortPr.MaxNo = numMaxConnect.Value

            '新規起動フラグ
            If CB_1.Checked = True Then
                ' Kidou carries the checkbox state as 1 or 0 alongside the PortPr fields.
                Kidou = 1
            Else
                Kidou = 0
            End If

            ' 修正 2010/03/22
            BtnOKFlg = True

            ' BtnOKFlg is set before these lines, so FormClosing, raised inside Me.Close, sees an
            ' accepted close. savecomset1 runs only after every PortPr field and Kidou have been
            ' filled.
            Header.Comchk.savecomset1()
            comsetend = True
            Me.Close()

        Else

            '変更するだったら修正　2010/03/22
            'モニター中で通信設定が変更されていない場合、
            If (MonStat And 128) <> 0 Then
                ' Cancel while bit 128 of MonStat is set closes only this dialog, with BtnOKFlg
                ' cleared so FormClosing treats the close as not accepted. comsetend is set after
                ' Close returns, so FormClosing still sees its earlier value.
                BtnOKFlg = False
                Me.Close()
                comsetend = True
            Else
                ' Otherwise Cancel closes the main window instead of this dialog, and nothing from
                ' the controls is copied into PortPr.
                MainDisp.Close()
                Exit Sub
            End If
        End If

    End Sub
    '-----------------------------------------------------------------------------------
    '　処理説明：フォーム閉じる前処理
    '      引数：obj　= 呼び出し元情報
    '            e      = イベント
    '    戻り値：なし
    '-----------------------------------------------------------------------------------
    Private Sub SubDisp_Com_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '修正 2010/03/22

        If MainDisp.Visible = False Then
            ' With the main window hidden, a close that did not come through OK asks whether to
            ' quit; the window's close box is one way to reach this point.
            If BtnOKFlg = False Then
                Beep()
                Dim Result As String
                Result = MsgBox(My.Resources.msgbox003, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msgbox004)

                ' End stops the whole program at once, and no later handler runs.
                If Result = vbYes Then
                    End
                Else
                    ' Answering No cancels the close and leaves the dialog open with nothing
                    ' changed.
                    e.Cancel = True
                    Exit Sub
                End If
            End If


        Else
            If (MainDisp.Enabled = False) Then '修正 2010/07/20
                ' With the main window visible but disabled, a close not from OK shows an error
                ' and keeps the main window disabled. It then raises shokichi_flg, comsetend and
                ' gooutcheckcom_flg and sets CommState to CState.DOINIT, while the close itself
                ' still goes ahead. A visible and enabled main window skips all of this.
                If BtnOKFlg = False Then
                    MsgBox(My.Resources.msgbox024 + Chr(13) + Chr(10) + My.Resources.msgbox025, vbCritical, My.Resources.msg000) '2011/11/16 
                    MainDisp.Enabled = False
                    MainDisp.Activate()
                    MainDisp.BringToFront()
                    shokichi_flg = True
                    comsetend = True '修正 2010/07/20
                    gooutcheckcom_flg = True
                    CommState = CState.DOINIT
                End If
            End If

        End If

    End Sub
#End Region

#Region "キー処理"


    ' -----------------------------------------------
    ' 処理説明：プロトコルはなし
    ' -----------------------------------------------
    Private Sub cmbpro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Swallows every key, so the combo can only be changed by picking from its list.
        e.Handled = True
    End Sub

    ' -----------------------------------------------
    ' 処理説明：ポートはなし
    ' -----------------------------------------------
    Private Sub CmbPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbPort.KeyPress
        ' Typing is blocked, so the port text comes from the list, and empty text is turned into
        ' "COM1" by the OK handler.
        e.Handled = True
    End Sub

    ' -----------------------------------------------
    ' 処理説明：数値のみ入力
    ' -----------------------------------------------
    Private Sub cmbnum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Accepts only the digits 0 to 9 and Backspace; every other key, including a minus sign or
        ' decimal point, is discarded.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The baud rate can only be picked from the list, because typed keys are dropped.
    ''' </summary>
    Private Sub CmbSpeed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbSpeed.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any digit passes here, so the OK handler must still reject values other than 7 and 8.
    ''' </summary>
    Private Sub CmbDatabit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbDatabit.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Parity can only be picked from the list, which is why the OK handler's three text cases
    ''' cover it.
    ''' </summary>
    Private Sub CmbParity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbParity.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Only 1, 2 and Backspace pass, but several can be typed, such as "12", so the OK handler
    ''' still checks the range.
    ''' </summary>
    Private Sub CmbStopbit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbStopbit.KeyPress
        If (e.KeyChar < "1" Or e.KeyChar > "2") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits can be typed; values not in the list, such as "850", are replaced by 800 on OK.
    ''' </summary>
    Private Sub CmbTimeout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbTimeout.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits can be typed; unlisted delays are replaced by 0 on OK.
    ''' </summary>
    Private Sub CmbSend_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbSend.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits can be typed, but the OK handler stores the selected index plus one, not this
    ''' typed text.
    ''' </summary>
    Private Sub CmbRetry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbRetry.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

#End Region

End Class
'***********************************************************************************
'  End of File
'***********************************************************************************
