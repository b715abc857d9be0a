' Dialog for editing one setting value, either as a decimal number in txtSetDisp or as minutes and
' seconds in txtMin and txtSec, with an on-screen keypad that edits the same boxes as the
' keyboard. Both input paths snapshot the current box's text and caret through TextIchi, rebuild
' the text in a local buffer, write it back and mark the box Modified. Validating checks a
' modified box against the command number in txtnCom and the limits in Var_declare.OCK.SHI.
' Validated then turns the accepted entry into an integer in txtValue and a four-digit hex string
' in txtKekka. On OK that value is compared with the one captured at load; only when it differs is
' it stored in OCK.Sdt and flagged in MonStat, while the shared index intTabNo ties every handler
' to the box being edited.
Imports DorreZo

Public Class Subdisp_set

    Friend Rpt As Short
    ''' <summary>
    ''' Direction flag passed to SelectNextControl in cmd0_Click; EnterR sets it True for a sender
    ''' tagged 14 and False for tags 15 and 16.
    ''' </summary>
    Friend blnMs As Boolean

    ''' <summary>
    ''' Captured from txtValue in Load, so txtValue must already hold the current value when the
    ''' form loads; cmdOk_Click writes OCK.Sdt only when the final txtValue differs from it.
    ''' </summary>
    Dim DataSD As Short   '閉じる時の値（内部処理値）
    'TextBoxの配列作成用
    Private txtArr As New List(Of TextBox)
    'txtArrのTab数確認（0-1-2）
    Private intTabNo As Integer
    'textboxの内容保存配列
    Private txtBuff(6) As String
    '  Textboxのカーソーの位置確認
    Private intStart, intSel, TextLen As Integer
    ''' <summary>
    ''' Snapshot of the current box's text taken by TextIchi; the keypad and key handlers build the
    ''' new text from this copy, not from the live box.
    ''' </summary>
    Private TextSet As String
    ''' <summary>
    ''' Minutes and seconds are parsed with Val and narrowed to Short; a value outside the Short
    ''' range, such as 40000 typed as minutes, makes the assignment throw, and the Catch in
    ''' Validating turns that into a rejection.
    ''' </summary>
    Private shtMin, shtSec As Short
    ''' <summary>
    ''' Decimal entry parsed in Validating and reused by Validated for the same box, which scales it
    ''' by 10^DigitSet instead of parsing the text again.
    ''' </summary>
    Private sngDt As Single
    Private closebut As Boolean = False

    ''' <summary>
    ''' Captions come from resources, and the value labels are placed 10 pixels right of their
    ''' captions so they follow whatever width the resource text gives those captions.
    ''' </summary>
    Private Sub Subdisp_set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Text = My.Resources.Resources.msg064
        Label3.Text = My.Resources.Resources.msg065

        lblValue.Left = Label1.Right + 10
        lblRange.Left = Label3.Right + 10
        Me.Text = My.Resources.Resources.msg036

        'Catption変更
        cmdCancel.Text = My.Resources.Resources.SubOpsetF003

        ' The order here must match the boxes' TabIndex values 0, 1 and 2, because LostFocus and
        ' KeyPress index txtArr with sender.tabIndex.
        txtArr.Add(txtMin)
        txtArr.Add(txtSec)
        txtArr.Add(txtSetDisp)


        ' Read once as the baseline for change detection in cmdOk_Click; later edits to txtValue
        ' do not move it.
        DataSD = Val(txtValue.Text)

    End Sub


    ''' <summary>
    ''' A rejected entry shows msgbox006, sets e.Cancel so focus stays in the box, and selects the
    ''' text of txtArr(intTabNo), the box last recorded by LostFocus or KeyPress. A box whose
    ''' Modified flag is False passes without any check.
    ''' </summary>
    Private Sub txtMin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
    txtMin.Validating, txtSec.Validating, txtSetDisp.Validating

        ' While Var_declare.closesubdisp_set_flg is set, Validating returns before any check, so
        ' no entry can cancel a focus change; Validated does not test this flag.
        If Var_declare.closesubdisp_set_flg Then
            Exit Sub
        End If

        ' A focus move to a control whose CausesValidation is False skips the check entirely.
        If Not Me.ActiveControl.CausesValidation Then
            Return
        End If

        If Not (Me.CausesValidation = True) Then
            Exit Sub
        End If

        Try

            ' Modified is read late-bound; the keypad and key handlers set it True after every
            ' edit, and Escape clears it before cancelling.
            If sender.modified Then
                Dim w As System.Object = sender.name  'アクティブなコントロール名を取得

                If w = "txtSetDisp" Then

                    Dim inst As Short
                    ' inst is the number of decimals shown in the range label, or -1 when it has
                    ' no point: for "0.0 - 99.9" the last point is at index 8 of 10 characters,
                    ' giving 10-1-8 = 1.
                    inst = lblRange.Text.LastIndexOf(".")
                    inst = IIf(inst > -1, Len(lblRange.Text) - 1 - inst, -1)


                    Dim istset As Short

                    ' istset counts the typed decimals the same way; every branch below rejects an
                    ' entry whose istset exceeds inst, e.g. "12.34" (2) against a range showing 1,
                    ' and any entry with a point when the range has none, since even "12." gives 0
                    ' > -1.
                    istset = txtSetDisp.Text.LastIndexOf(".")
                    istset = IIf(istset > -1, Len(txtSetDisp.Text) - 1 - istset, -1)


                    ' Implicit String-to-Single conversion; empty or non-numeric text throws and
                    ' is rejected by the Catch below.
                    sngDt = txtSetDisp.Text

                    ' Commands 39 and 51 accept 0.5 as it is, skipping the range and decimals
                    ' checks; any other value must be a whole number in LowSet..HightSet, so 2.5
                    ' fails the Mod test.
                    If Val(txtnCom.Text) = 39 Or Val(txtnCom.Text) = 51 Then

                        If sngDt <> 0.5 Then
                            If sngDt Mod 1 <> 0 Then

                                MsgBox(My.Resources.Resources.msgbox006)
                                e.Cancel = True
                                txtArr(intTabNo).SelectAll()
                            Else
                                If (sngDt < Var_declare.OCK.SHI.LowSet Or sngDt > Var_declare.OCK.SHI.HightSet) _
                                    OrElse (istset > inst) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If
                            End If

                        End If

                    ElseIf Val(txtnCom.Text) = 103 Then
                        ' Bit 8 (value 256) of OPUSE(0) enables the extra _mul limits; in _OnOff
                        ' mode the entry must then equal one of the four limits exactly.
                        If 0 <> (OPUSE(0) And 256) Then
                            Select Case Var_declare.OCK.PID
                                Case Ecst._OnOff
                                    If (sngDt <> Var_declare.OCK.SHI.HightSet_mul AndAlso sngDt <> Var_declare.OCK.SHI.LowSet_mul _
                                        AndAlso sngDt <> Var_declare.OCK.SHI.LowSet AndAlso sngDt <> Var_declare.OCK.SHI.HightSet) _
                                        OrElse (istset > inst) Then
                                        MsgBox(My.Resources.Resources.msgbox006)
                                        e.Cancel = True
                                        txtArr(intTabNo).SelectAll()
                                    End If

                                Case Else
                                    ' When DataRD(Header.ReadNo1, 49) is 0, which single values
                                    ' are allowed besides the LowSet..HightSet range depends on
                                    ' how LowSet compares with LowSet_mul and HightSet_mul.
                                    If DataRD(Header.ReadNo1, 49) = 0 Then

                                        ' Here both HightSet_mul and LowSet_mul are accepted as
                                        ' single values in addition to the range.
                                        If Var_declare.OCK.SHI.LowSet >= Var_declare.OCK.SHI.LowSet_mul Then

                                            If (sngDt <> Var_declare.OCK.SHI.HightSet_mul AndAlso sngDt <> Var_declare.OCK.SHI.LowSet_mul _
                                                AndAlso (sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet)) _
                                                OrElse (istset > inst) Then
                                                MsgBox(My.Resources.Resources.msgbox006)
                                                e.Cancel = True
                                                txtArr(intTabNo).SelectAll()
                                            End If

                                        ElseIf Var_declare.OCK.SHI.LowSet < Var_declare.OCK.SHI.LowSet_mul AndAlso _
                                            Var_declare.OCK.SHI.LowSet >= Var_declare.OCK.SHI.HightSet_mul Then

                                            ' Here only HightSet_mul is accepted besides the
                                            ' range.
                                            If (sngDt <> Var_declare.OCK.SHI.HightSet_mul _
                                                AndAlso (sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet)) _
                                                OrElse (istset > inst) Then
                                                MsgBox(My.Resources.Resources.msgbox006)
                                                e.Cancel = True
                                                txtArr(intTabNo).SelectAll()
                                            End If

                                        Else

                                            ' Neither _mul value is allowed in this case; only the
                                            ' range applies.
                                            If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                                                OrElse (istset > inst) Then
                                                MsgBox(My.Resources.Resources.msgbox006)
                                                e.Cancel = True
                                                txtArr(intTabNo).SelectAll()
                                            End If

                                        End If

                                    Else

                                        ' A nonzero DataRD(Header.ReadNo1, 49) restricts the entry
                                        ' to the range.
                                        If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                                            OrElse (istset > inst) Then
                                            MsgBox(My.Resources.Resources.msgbox006)
                                            e.Cancel = True
                                            txtArr(intTabNo).SelectAll()
                                        End If

                                    End If

                            End Select

                        Else
                            ' Without bit 8, _OnOff accepts exactly LowSet or HightSet, and every
                            ' other mode accepts the closed range.
                            Select Case Var_declare.OCK.PID
                                Case Ecst._OnOff
                                    If (sngDt <> Var_declare.OCK.SHI.LowSet AndAlso sngDt <> Var_declare.OCK.SHI.HightSet) _
                                        OrElse (istset > inst) Then
                                        MsgBox(My.Resources.Resources.msgbox006)
                                        e.Cancel = True
                                        txtArr(intTabNo).SelectAll()
                                    End If

                                Case Else
                                    If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                                        OrElse (istset > inst) Then
                                        MsgBox(My.Resources.Resources.msgbox006)
                                        e.Cancel = True
                                        txtArr(intTabNo).SelectAll()
                                    End If

                            End Select

                        End If
                    ElseIf Val(txtnCom.Text) = 105 Then

                        ' Command 105 follows the same two rules as the no-bit-8 case of command
                        ' 103.
                        Select Case Var_declare.OCK.PID

                            Case Ecst._OnOff
                                If (sngDt <> Var_declare.OCK.SHI.LowSet AndAlso sngDt <> Var_declare.OCK.SHI.HightSet) _
                                    OrElse (istset > inst) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If

                            Case Else
                                If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                                    OrElse (istset > inst) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If

                        End Select

                    ElseIf Val(txtnCom.Text) = 106 Then
                        Select Case Var_declare.OCK.PID
                            Case Ecst._OnOff
                                If (sngDt <> Var_declare.OCK.SHI.LowSet AndAlso sngDt <> Var_declare.OCK.SHI.HightSet) _
                                    OrElse (istset > inst) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If

                            Case Else
                                ' For 106 a nonzero DataRD(Header.ReadNo1, 49) allows the whole
                                ' range, while zero limits the entry to the two end values, as in
                                ' _OnOff.
                                If DataRD(Header.ReadNo1, 49) <> 0 Then

                                    If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                                        OrElse (istset > inst) Then
                                        MsgBox(My.Resources.Resources.msgbox006)
                                        e.Cancel = True
                                        txtArr(intTabNo).SelectAll()
                                    End If

                                Else
                                    If (sngDt <> Var_declare.OCK.SHI.LowSet AndAlso sngDt <> Var_declare.OCK.SHI.HightSet) _
                                        OrElse (istset > inst) Then
                                        MsgBox(My.Resources.Resources.msgbox006)
                                        e.Cancel = True
                                        txtArr(intTabNo).SelectAll()
                                    End If

                                End If

                        End Select

                    Else

                        ' All other commands use the plain closed range: with LowSet -10 and
                        ' HightSet 50, both -10 and 50 pass and 50.1 fails.
                        If sngDt < Var_declare.OCK.SHI.LowSet OrElse sngDt > Var_declare.OCK.SHI.HightSet _
                            OrElse (istset > inst) Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            e.Cancel = True
                            txtArr(intTabNo).SelectAll()
                        End If

                    End If

                ElseIf w = "txtMin" Then
                    ' Commands 7, 10, 13 and so on up to 31 are time settings where "--" can stand
                    ' for no value; when either box holds "--" the values are loaded without
                    ' checks, and Validated stores -1 only when both boxes show it.
                    If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                        If (txtMin.Text <> "--") AndAlso (txtSec.Text <> "--") Then
                            ' Once neither box is "--", both must be numeric, so text in the other
                            ' box also rejects this one; minutes must be 0..99.
                            If IsNumeric(txtMin.Text) AndAlso IsNumeric(txtSec.Text) Then
                                shtMin = Val(txtMin.Text)
                                shtSec = Val(txtSec.Text)
                                If shtMin < 0 OrElse shtMin > 99 OrElse (shtMin > 99 AndAlso shtSec > 0) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If
                            Else
                                MsgBox(My.Resources.Resources.msgbox006)
                                e.Cancel = True
                                txtArr(intTabNo).SelectAll()
                            End If
                        Else
                            shtMin = Val(txtMin.Text)
                            shtSec = Val(txtSec.Text)
                        End If
                    ElseIf Val(txtnCom.Text) = 104 Then
                        ' Command 104 caps the time at 60:00: minutes 0..60, and 60 only with zero
                        ' seconds, so 60:30 is rejected while 60:00 passes.
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        '60:00まで
                        If shtMin < 0 OrElse shtMin > 60 OrElse (shtMin > 59 AndAlso shtSec > 0) Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            e.Cancel = True
                            txtArr(intTabNo).SelectAll()
                        End If
                    Else
                        ' Other commands allow 0..99 minutes; seconds are checked when txtSec
                        ' itself is validated.
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        'txtMin 0 - 99
                        If shtMin < 0 OrElse shtMin > 99 OrElse (shtMin > 99 AndAlso shtSec > 0) Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            e.Cancel = True
                            txtArr(intTabNo).SelectAll()
                        End If
                    End If
                ElseIf w = "txtSec" Then
                    ' Seconds use the same command groups as minutes and are always limited to
                    ' 0..59; the cross-field rules are checked again here, so editing either box
                    ' enforces them.
                    If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                        If (txtMin.Text <> "--") AndAlso (txtSec.Text <> "--") Then
                            If IsNumeric(txtMin.Text) AndAlso IsNumeric(txtSec.Text) Then
                                shtMin = Val(txtMin.Text)
                                shtSec = Val(txtSec.Text)
                                If shtSec < 0 OrElse shtSec > 59 OrElse (shtMin > 99 AndAlso shtSec <> 0) Then
                                    MsgBox(My.Resources.Resources.msgbox006)
                                    e.Cancel = True
                                    txtArr(intTabNo).SelectAll()
                                End If
                            Else
                                MsgBox(My.Resources.Resources.msgbox006)
                                e.Cancel = True
                                txtArr(intTabNo).SelectAll()
                            End If
                        Else
                            shtMin = Val(txtMin.Text)
                            shtSec = Val(txtSec.Text)
                        End If
                    ElseIf Val(txtnCom.Text) = 104 Then
                        ' For 104 a minutes value above 59 requires zero seconds, mirroring the
                        ' txtMin check.
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        '60:00まで
                        If shtSec < 0 OrElse shtSec > 59 OrElse (shtMin > 59 AndAlso shtSec > 0) Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            e.Cancel = True
                            txtArr(intTabNo).SelectAll()
                        End If
                    Else
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        'txtMin 0 - 99 txtSec 0-59
                        If shtSec < 0 OrElse shtSec > 59 OrElse (shtMin > 99 AndAlso shtSec <> 0) Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            e.Cancel = True
                            txtArr(intTabNo).SelectAll()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

            ' Any failure in the checks, including string conversion, Short overflow and
            ' late-bound calls, ends here with the same rejection.
            MsgBox(My.Resources.Resources.msgbox006)
            e.Cancel = True
            txtArr(intTabNo).SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after Validating accepted the box; with the same guards it writes the numeric
    ''' result to txtValue and its low 16 bits as four hex digits to txtKekka.
    ''' </summary>
    Private Sub txtSetDisp_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMin.Validated, _
    txtSec.Validated, txtSetDisp.Validated
        If Not Me.ActiveControl.CausesValidation Then
            Return
        End If

        If (Me.CausesValidation = True) Then


            ' An unmodified box leaves txtValue and txtKekka as they were, so DataSD still matches
            ' them on OK.
            If sender.modified Then
                Dim w As System.Object = sender.name  'アクティブなコントロール名を取得

            If w = "txtSetDisp" Then

                If txtSetDisp.Text = "" Then
                    sngDt = 0
                Else
                    ' sngDt comes from Validating, and scaling turns the display value into the
                    ' stored integer: 12.5 with DigitSet 1 becomes 125, shown in hex as "007D".
                    sngDt = sngDt * (10 ^ Var_declare.OCK.SHI.DigitSet)
                End If

                txtValue.Text = sngDt.ToString()
                ' Hex of a negative value is two's complement, so keeping the rightmost four
                ' digits keeps the low 16 bits: -5 gives "FFFB".
                txtKekka.Text = Strings.Right("0000" & Hex(sngDt), 4)

            ElseIf w = "txtMin" Then
                If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                    ' Both boxes showing "--" put -1 in both fields; cmdOk_Click later sends that
                    ' as shtData -1 with the string "FFFF".
                    If txtMin.Text = "--" AndAlso txtSec.Text = "--" Then
                        txtValue.Text = CStr(-1)
                        txtKekka.Text = CStr(-1)
                    Else
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        ' Total seconds: 1 minute 30 seconds gives 90 and "005A", and the largest
                        ' accepted time, 99:59, gives 5999 and "176F".
                        txtValue.Text = (shtMin * 60 + shtSec).ToString()
                        txtKekka.Text = Strings.Right("0000" & Hex(shtMin * 60 + shtSec), 4)
                    End If
                Else
                    shtMin = Val(txtMin.Text)
                    shtSec = Val(txtSec.Text)
                    ' Non-time commands such as 104 combine the boxes the same way, e.g. 60:00
                    ' gives 3600 and "0E10".
                    txtValue.Text = (shtMin * 60 + shtSec).ToString()
                    txtKekka.Text = Strings.Right("0000" & Hex(shtMin * 60 + shtSec), 4)
                End If
            ElseIf w = "txtSec" Then
                ' Validating either time box recomputes from both boxes, so the result stays
                ' current whichever box was edited last.
                If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                    If txtMin.Text = "--" AndAlso txtSec.Text = "--" Then
                        txtValue.Text = CStr(-1)
                        txtKekka.Text = CStr(-1)
                    Else
                        shtMin = Val(txtMin.Text)
                        shtSec = Val(txtSec.Text)
                        txtValue.Text = (shtMin * 60 + shtSec).ToString()
                        txtKekka.Text = Strings.Right("0000" & Hex(shtMin * 60 + shtSec), 4)
                    End If
                Else
                    shtMin = Val(txtMin.Text)
                    shtSec = Val(txtSec.Text)
                    txtValue.Text = (shtMin * 60 + shtSec).ToString()
                    txtKekka.Text = Strings.Right("0000" & Hex(shtMin * 60 + shtSec), 4)
                End If
            End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Shared by OK and Cancel, and Cancel only closes the form. OK writes OCK.Sdt and sets MonStat
    ''' bits only when txtValue differs from DataSD; an unchanged value closes the form without
    ''' writing.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click, cmdCancel.Click

        ' Processes pending window messages first, so queued events can finish before txtValue is
        ' read.
        Application.DoEvents()
        Select Case sender.name
            Case "cmdOk"
                If Val(txtnCom.Text) = 39 Or Val(txtnCom.Text) = 51 Then
                    ' For 39 and 51 the special value 0.5 is sent as data 0 with "0000" rather
                    ' than with its own encoding.
                    If Val(txtValue.Text) = 0.5 Then
                        If DataSD <> Val(txtValue.Text) Then
                            ' Bit 10 (1024) is set in MonStat each time OCK.Sdt is filled with a
                            ' new value.
                            MonStat = MonStat Or 1024
                            OCK.Sdt.shtKmk = Val(txtnCom.Text)
                            OCK.Sdt.shtData = 0
                            OCK.Sdt.strData = "0000"

                            ' Bits 11 and 12 (6144 = 2048 + 4096) follow bit 3: with bit 3 set
                            ' both are cleared, since -6145 is Not 6144; otherwise both are set.
                            If (MonStat And 8) Then
                                MonStat = MonStat And -6145
                            Else
                                MonStat = MonStat Or 6144
                            End If

                        End If
                    Else
                        ' A zero value is refused for these commands, and the dialog stays open so
                        ' the user can correct it.
                        If Val(txtValue.Text) = 0 Then
                            MsgBox(My.Resources.Resources.msgbox006)
                            Exit Sub
                        End If
                        If DataSD <> Val(txtValue.Text) Then
                            MonStat = MonStat Or 1024
                            OCK.Sdt.shtKmk = Val(txtnCom.Text)
                            OCK.Sdt.shtData = Val(txtValue.Text)
                            OCK.Sdt.strData = txtKekka.Text

                            If (MonStat And 8) Then
                                MonStat = MonStat And -6145
                            Else
                                MonStat = MonStat Or 6144
                            End If
                        End If
                    End If
                Else
                    If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                        ' -1 is the "--" marker left by Validated, whose txtKekka text is "-1", so
                        ' the hex string is given as "FFFF" here.
                        If Val(txtValue.Text) = -1 Then
                            If DataSD <> Val(txtValue.Text) Then
                                MonStat = MonStat Or 1024
                                OCK.Sdt.shtKmk = Val(txtnCom.Text)
                                OCK.Sdt.shtData = -1
                                OCK.Sdt.strData = "FFFF"

                                If (MonStat And 8) Then
                                    MonStat = MonStat And -6145
                                Else
                                    MonStat = MonStat Or 6144
                                End If

                            End If
                        Else
                            If DataSD <> Val(txtValue.Text) Then
                                MonStat = MonStat Or 1024
                                OCK.Sdt.shtKmk = Val(txtnCom.Text)
                                OCK.Sdt.shtData = Val(txtValue.Text)
                                OCK.Sdt.strData = txtKekka.Text

                                If (MonStat And 8) Then
                                    MonStat = MonStat And -6145
                                Else
                                    MonStat = MonStat Or 6144
                                End If

                            End If
                        End If
                    Else
                        ' All other commands send txtValue and txtKekka exactly as Validated left
                        ' them.
                        If DataSD <> Val(txtValue.Text) Then
                            MonStat = MonStat Or 1024
                            OCK.Sdt.shtKmk = Val(txtnCom.Text)
                            OCK.Sdt.shtData = Val(txtValue.Text)
                            OCK.Sdt.strData = txtKekka.Text

                            If (MonStat And 8) Then
                                MonStat = MonStat And -6145
                            Else
                                MonStat = MonStat Or 6144
                            End If
                        End If
                    End If
                End If
            ' Cancel reaches Close without touching OCK.Sdt or MonStat.
            Case "cmdCancel"
        End Select


        Me.Close()

    End Sub


    ''' <summary>
    ''' Records which box lost focus and snapshots it, so a following keypad click edits that box.
    ''' </summary>
    Private Sub txtSetDisp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMin.LostFocus, txtSec.LostFocus, txtSetDisp.LostFocus

        intTabNo = sender.tabIndex
        TextIchi()

    End Sub
    ''' <summary>
    ''' Copies the current box's text, caret and selection into TextSet, intStart, intSel and
    ''' TextLen, which the editing handlers use to build the new text.
    ''' </summary>
    Private Sub TextIchi()
        TextSet = txtArr(intTabNo).Text

        ' For time commands the snapshot is taken as it is, because the two branches are
        ' identical.
        If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
            '時間タイプは "_"も押せる
            If Not IsNumeric(TextSet) AndAlso (TextSet <> "_") Then
                intStart = txtArr(intTabNo).SelectionStart
                intSel = txtArr(intTabNo).SelectionLength
                TextLen = txtArr(intTabNo).Text.Length
            Else
                intStart = txtArr(intTabNo).SelectionStart
                intSel = txtArr(intTabNo).SelectionLength
                TextLen = txtArr(intTabNo).Text.Length
            End If
        Else
            ' For other commands, unparseable text other than the partial entries "-", "-.", "."
            ' and "_" is dropped from the snapshot, so the next key starts from an empty box:
            ' typing 5 into "abc" leaves "5".
            If Not IsNumeric(TextSet) AndAlso TextSet <> "-" AndAlso TextSet <> "-." AndAlso TextSet <> "." AndAlso TextSet <> "_" Then
                intStart = 0
                intSel = 0
                TextLen = 0
                TextSet = vbNullString
            Else
                intStart = txtArr(intTabNo).SelectionStart
                intSel = txtArr(intTabNo).SelectionLength
                TextLen = txtArr(intTabNo).Text.Length
            End If
        End If


    End Sub

    ''' <summary>
    ''' Entering a box selects its whole text, so the next keypad press or typed digit replaces it;
    ''' the tag of the entered control decides which box is selected and the direction flag, and
    ''' keypad buttons tagged 0..13 change nothing.
    ''' </summary>
    Private Sub EnterR(sender As Object, ByVal e As System.EventArgs) Handles cmd4.Enter, cmd5.Enter, cmd6.Enter, cmd1.Enter, _
                    cmd2.Enter, cmd3.Enter, cmd7.Enter, cmd8.Enter, cmd9.Enter, cmd0.Enter, cmdSign.Enter, cmdDel.Enter, _
                    cmdCe.Enter, cmdTen.Enter, txtMin.Enter, txtSec.Enter, txtSetDisp.Enter

        Dim tagNo As Double
        tagNo = Val(sender.tag)

        If tagNo = 16 Then
            blnMs = False
            txtSetDisp.SelectAll()
        ElseIf tagNo = 15 Then
            blnMs = False
            txtSec.SelectAll()
        ElseIf tagNo = 14 Then
            blnMs = True
            txtMin.SelectAll()
        ElseIf tagNo >= 0 AndAlso tagNo <= 13 Then
            ' cmd0.tag - cmdTen.tag
        End If
    End Sub
    ''' <summary>
    ''' Keypad handler whose button tag picks the action: 0..9 digits, 10 point, 11 sign toggle, 12
    ''' backspace, 13 clear and 14 a minus at the caret, applied to txtArr(intTabNo) with the same
    ''' rules as typing.
    ''' </summary>
    Private Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmd5.Click, cmd6.Click, cmd3.Click, cmd2.Click, cmd8.Click, cmd9.Click, _
             cmd4.Click, cmd7.Click, cmd0.Click, cmdTen.Click, cmdSign.Click, cmdDel.Click, _
             cmd1.Click, cmdCe.Click, cmdtimebut.Click

        ' Indexed by tag, so index 10 is the point and 11 the minus sign.
        Dim TextKey() As Char = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ".", "-"}
        ' The box as it is now: after a refused entry the box keeps the focus and LostFocus does not come.
        TextIchi()
        ' Moves focus off the clicked button, passing blnMs as the forward flag of the search.
        Me.TopLevelControl.SelectNextControl(Me, blnMs, True, True, True)

        Dim stBuff As String

        ' stBuff is the snapshot with the selected span removed: "1234" with caret 1 and selection
        ' length 2 gives "14".
        If TextLen <> 0 Then
            stBuff = TextSet.Substring(0, intStart) + TextSet.Substring(intStart + intSel, TextLen - (intStart + intSel))
        Else
            stBuff = ""
        End If
        Select Case sender.tag
            Case 0 To 9
                ' A full box with no selection takes no digit; lowering intStart cancels the +1
                ' applied to the caret at the end, so the caret stays where it was.
                If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                    intStart = intStart - 1

                Else
                    stBuff = stBuff.Insert(intStart, CStr(TextKey(sender.tag)))
                End If
            ' A point is refused when the box is full or one is already present, in both cases
            ' only when nothing is selected.
            Case 10
                If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                    intStart = intStart - 1
                ElseIf InStr(stBuff, ".", CompareMethod.Text) AndAlso intSel = 0 Then
                    intStart = intStart - 1
                Else
                    stBuff = stBuff.Insert(intStart, CStr(TextKey(sender.tag)))
                End If
            Case 11

                ' The sign toggles: a full box without a leading minus is left alone; if stBuff
                ' has a minus its first character is dropped and the caret moves back one, kept at
                ' 0 or more by Math.Max(-1, ...) plus 1; otherwise a minus is prepended and the +1
                ' keeps the caret on the same digit.
                If (txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength) AndAlso (txtArr(intTabNo).Text.Substring(0, 1) <> "-") AndAlso intSel = 0 Then
                    intStart = intStart - 1
                ElseIf InStr(stBuff, "-", CompareMethod.Text) Then
                    stBuff = stBuff.Substring(1)
                    intStart = Math.Max(-1, intStart - 2)
                Else
                    stBuff = stBuff.Insert(0, CStr(TextKey(sender.tag)))
                End If
            Case 12

                ' Backspace with a selection only removes the selection, and on an empty buffer
                ' nothing changes.
                If stBuff = "" OrElse intSel <> 0 Then
                    intStart = intStart - 1
                Else
                    ' At caret 0 the first character is removed, at the end the last one,
                    ' elsewhere the character before the caret: "123" with the caret at 3 becomes
                    ' "12" with the caret at 2.
                    If intStart = 0 Then
                        stBuff = stBuff.Substring(1)
                    Else
                        If intStart = TextLen Then
                            stBuff = stBuff.Substring(0, TextLen - 1)
                        Else
                            stBuff = stBuff.Substring(0, intStart - 1) & stBuff.Substring(intStart)
                        End If
                    End If
                    intStart = Math.Max(-1, intStart - 2)
                End If
            Case 13

                ' Clear empties the box, and intStart-1 plus the later +1 leaves SelectionStart at
                ' its old value.
                stBuff = ""
                intStart = intStart - 1

            Case 14

                If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                    intStart = intStart - 1
                Else
                    ' Unlike tag 11, the minus goes in at the caret, so "--" can be built in a
                    ' box.
                    stBuff = stBuff.Insert(intStart, "-")

                End If

        End Select
        ' Writes the result, puts the caret one past intStart and sets Modified so Validating and
        ' Validated process the box.
        txtArr(intTabNo).Text = stBuff
        txtArr(intTabNo).SelectionStart = intStart + 1
        txtArr(intTabNo).SelectionLength = 0
        txtArr(intTabNo).Modified = True


    End Sub

    ''' <summary>
    ''' Takes over all typing: each key is applied to a snapshot and written back, and e.Handled is
    ''' set so the TextBox never inserts the character itself; keys not listed are swallowed.
    ''' </summary>
    Private Sub txtSec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSetDisp.KeyPress, txtMin.KeyPress, txtSec.KeyPress
        If e.Handled Then Exit Sub  'フラグがtrueであれば処理しない
        ' The box index comes from the sender here, while the keypad relies on the index left by
        ' the last LostFocus.
        intTabNo = sender.tabIndex
        TextIchi()        'カーソーの位置確認

        Dim stBuff As String

        If TextLen <> 0 Then
            stBuff = TextSet.Substring(0, intStart) + TextSet.Substring(intStart + intSel, TextLen - (intStart + intSel))
        Else
            stBuff = ""
        End If


        Select Case e.KeyChar
            Case "0" To "9"

                If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                    intStart = intStart - 1
                Else
                    stBuff = stBuff.Insert(intStart, e.KeyChar)
                End If

            Case "-" 'マイナス設定

                ' For time commands a minus is inserted at the caret like a digit, so "--" can be
                ' typed; for other commands it toggles a leading sign like keypad tag 11.
                If Val(txtnCom.Text) = 7 Or Val(txtnCom.Text) = 10 Or Val(txtnCom.Text) = 13 Or Val(txtnCom.Text) = 16 Or Val(txtnCom.Text) = 19 Or Val(txtnCom.Text) = 22 Or Val(txtnCom.Text) = 25 Or Val(txtnCom.Text) = 28 Or Val(txtnCom.Text) = 31 Then
                    If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                        intStart = intStart - 1
                    Else
                        stBuff = stBuff.Insert(intStart, e.KeyChar)
                    End If
                Else
                    If cmdSign.Enabled = False Then e.Handled = True : Exit Sub  'サインボタンの同期
                    If (txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength) AndAlso (txtArr(intTabNo).Text.Substring(0, 1) <> "-") AndAlso intSel = 0 Then
                        intStart = intStart - 1
                    ElseIf InStr(stBuff, "-", CompareMethod.Text) Then
                        stBuff = stBuff.Substring(1)
                        intStart = Math.Max(-1, intStart - 2)
                    Else
                        stBuff = stBuff.Insert(0, e.KeyChar)
                    End If
                End If

            Case "." 'ピリオド
                If cmdTen.Enabled = False Then e.Handled = True : Exit Sub 'テンボタンの同期生
                If txtArr(intTabNo).Text.Length >= txtArr(intTabNo).MaxLength AndAlso intSel = 0 Then
                    intStart = intStart - 1
                ElseIf InStr(stBuff, ".", CompareMethod.Text) AndAlso intSel = 0 Then
                    intStart = intStart - 1
                Else
                    stBuff = stBuff.Insert(intStart, e.KeyChar)
                End If

            Case Chr(&H8) 'backspace 前の文字を消す
                ' Same rules as keypad tag 12.
                If stBuff = "" OrElse intSel <> 0 Then
                    intStart = intStart - 1
                Else
                    If intStart = 0 Then
                        stBuff = stBuff.Substring(1)
                    Else
                        If intStart = TextLen Then
                            stBuff = stBuff.Substring(0, TextLen - 1)
                        Else
                            stBuff = stBuff.Substring(0, intStart - 1) & stBuff.Substring(intStart)
                        End If
                    End If
                    intStart = Math.Max(-1, intStart - 2)
                End If
            ' These two characters are not inserted, but the box is still rewritten from stBuff,
            ' so any selected span is removed.
            Case "%"c, "'"c
            Case Chr(&H1B) 'Escape 内容を戻す
                ' Clearing Modified first means the box's Validating and Validated treat it as
                ' unedited when Cancel is clicked.
                txtArr(intTabNo).Modified = False
                cmdCancel.PerformClick()
                Exit Sub
            Case Chr(&HD) 'Enter 入力する
                ' Modified is set so the entry counts as edited for validation, then OK is
                ' clicked.
                txtArr(intTabNo).Modified = True
                cmdOk.PerformClick()

                Exit Sub
            Case Else
                e.Handled = True 'フラグがtrueであれば処理しない
                Exit Sub
        End Select
        txtArr(intTabNo).Text = stBuff
        txtArr(intTabNo).SelectionStart = intStart + 1


        ' Re-snapshots after the write so TextSet and the caret fields match the box again.
        TextIchi()    'ポイント位置セット

        txtArr(intTabNo).Modified = True
        e.Handled = True 'フラグがtrueであれば処理しない 2017/1/11
    End Sub



    Private Sub Subdisp_set_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

End Class
