''' <summary>
''' A dialog that derives a linear sensor correction from two reference points, each entered as a
''' value before and after the change, and shows the resulting coefficient and correction. The
''' input-type list sets the allowed decimal places, whether values may be negative, and the min/max
''' range taken from InpSens. That shared state (pointvalue, minus_flg, min, max) is written by the
''' two combo-box handlers and read by the Output click and the key filter. So a type must be
''' selected before input is checked, which Load ensures by selecting the first type.
''' </summary>
Public Class Subdisp_sensor
    ''' <summary>
    ''' Inclusive bounds for all four input fields, read from InpSens for the selected type and
    ''' scaled down by the decimal places.
    ''' </summary>
    Dim max As Double
    Dim min As Double
    ''' <summary>
    ''' ten1/ten2 come from the Before fields and ten1_change/ten2_change from the After fields; the
    ''' two pairs define the line that keisuu (slope) and hosei (offset) describe.
    ''' </summary>
    Dim ten1 As Double
    Dim ten1_change As Double
    Dim ten2 As Double
    Dim ten2_change As Double
    Dim keisuu As Double
    Dim hosei As Double
    ''' <summary>
    ''' Allowed decimal places. It scales the range, limits the digits after the point, sets the
    ''' rounding of hosei and decides whether "." can be typed.
    ''' </summary>
    Dim pointvalue As Integer = 0
    ''' <summary>
    ''' True when the selected type lets the "-" key flip a field's sign; when False, "-" is
    ''' dropped.
    ''' </summary>
    Dim minus_flg As Boolean = False
    Private Sub Subdisp_sensor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '言語別文字設定
        Me.Text = My.Resources.sensor_000
        inputgrb.Text = My.Resources.sensor_001 'Input value
        outputgrb.Text = My.Resources.sensor_002 'Output value
        inputtypegrb.Text = My.Resources.sensor_003 'Input Type
        beforegrb.Text = My.Resources.sensor_004 'Change before
        aftergrb.Text = My.Resources.sensor_005 'Change after
        ten1lbl.Text = My.Resources.sensor_006 'Ten 1
        ten2lbl.Text = My.Resources.sensor_007 'Ten 2
        ten1lbl2.Text = My.Resources.sensor_006 'Ten 1
        ten2lbl2.Text = My.Resources.sensor_007 'Ten 2
        outputbut.Text = My.Resources.sensor_008 'Output
        sensorkeisuu.Text = My.Resources.sensor_010 'Sensor correction coefficient
        sensorhosei.Text = My.Resources.sensor_009 'Sensor correction
        cancelbut.Text = My.Resources.msg066 'Cancel
        inputtypelbl.Text = My.Resources.sensor_003 'Input type
        pointlbl.Text = My.Resources.sensor_011 'Decimal point place
        clearbut.Text = My.Resources.sensor_017 'Data Clear

        ten1txb.Text = ""
        ten2txb.Text = ""
        ten1txb2.Text = ""
        ten2txb2.Text = ""
        sensorkeisuutxb.Text = ""

        ' Starts with no decimal places; the input-type handler below may override this.
        pointcbx.SelectedIndex = 0

        inputtypecbx.Items.Clear()
        ' Adds resource strings Selmsg009 to Selmsg044, giving 36 types at indices 0 to 35, the
        ' same indices the Select Case lists below test.
        For i = 9 To 44
            inputtypecbx.Items.Add(My.Resources.ResourceManager.GetString("Selmsg" & Format(i, "000")))
        Next
        ' Selecting into the freshly filled list raises SelectedIndexChanged, which sets
        ' pointvalue, minus_flg, min and max before any input is checked.
        inputtypecbx.SelectedIndex = 0
    End Sub
    Private Sub inputtypecbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles inputtypecbx.SelectedIndexChanged
        Select Case inputtypecbx.SelectedIndex
            ' These types have a fixed single decimal place. Setting pointcbx here raises its own
            ' handler, but that handler only rescales types 30 to 35.
            Case 1, 7, 11, 12, 16, 22, 26, 27
                pointlbl.Enabled = False
                pointcbx.Enabled = False
                pointcbx.SelectedIndex = 1
                pointvalue = 1
            ' Only these types let the user choose the decimal places; pointvalue follows the
            ' current pointcbx choice.
            Case 30, 31, 32, 33, 34, 35
                pointlbl.Enabled = True
                pointcbx.Enabled = True
                pointvalue = pointcbx.SelectedIndex
            Case Else
                pointlbl.Enabled = False
                pointcbx.Enabled = False
                pointcbx.SelectedIndex = 0
                pointvalue = 0
        End Select
        Select Case inputtypecbx.SelectedIndex
            Case 0, 1, 2, 6, 7, 8, 11, 12, 13, 14, 15, 16, 17, 21, 22, 23, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                minus_flg = True
            Case Else
                minus_flg = False
        End Select


        ' InpSens holds four entries per type: offset 0 is the minimum and offset 1 the maximum.
        ' Example: type 2 reads entries 8 and 9; with pointvalue 1, a stored 1000 becomes 100.0.
        If pointvalue > 0 Then
            max = InpSens(inputtypecbx.SelectedIndex * 4 + 1) / 10 ^ pointvalue
            min = InpSens(inputtypecbx.SelectedIndex * 4 + 0) / 10 ^ pointvalue
        Else
            max = InpSens(inputtypecbx.SelectedIndex * 4 + 1)
            min = InpSens(inputtypecbx.SelectedIndex * 4 + 0)
        End If

    End Sub
    Private Sub outputbut_Click(sender As Object, e As EventArgs) Handles outputbut.Click
        Dim decinum As Int16
        Dim iflg As Boolean = False
        ' Red marks from an earlier run are cleared first, so only this run's failures stay
        ' highlighted.
        If ten1txb.ForeColor = Color.Red Then
            ten1txb.ForeColor = Color.Black
        End If
        If ten2txb.ForeColor = Color.Red Then
            ten2txb.ForeColor = Color.Black
        End If
        If ten1txb2.ForeColor = Color.Red Then
            ten1txb2.ForeColor = Color.Black
        End If
        If ten2txb2.ForeColor = Color.Red Then
            ten2txb2.ForeColor = Color.Black
        End If
        If ten1txb.Text <> "" And ten2txb.Text <> "" And ten1txb2.Text <> "" And ten2txb2.Text <> "" Then
            If pointvalue > 0 Then
                ' Counts the digits after the last point: for "12.34" the point is at 2, so 5-1-2
                ' = 2 digits, which fails when pointvalue is 1. Text without a point gives -1,
                ' which never fails.
                decinum = ten1txb.Text.LastIndexOf(".")
                decinum = IIf(decinum > -1, Len(ten1txb.Text) - 1 - decinum, -1)
                If decinum > pointvalue Then
                    iflg = True
                    ten1txb.ForeColor = Color.Red
                    sensorkeisuutxb.Text = ""
                    sensorhoseitxb.Text = ""
                End If
                decinum = ten2txb.Text.LastIndexOf(".")
                decinum = IIf(decinum > -1, Len(ten2txb.Text) - 1 - decinum, -1)
                If decinum > pointvalue Then
                    iflg = True
                    ten2txb.ForeColor = Color.Red
                    sensorkeisuutxb.Text = ""
                    sensorhoseitxb.Text = ""
                End If
                decinum = ten1txb2.Text.LastIndexOf(".")
                decinum = IIf(decinum > -1, Len(ten1txb2.Text) - 1 - decinum, -1)
                If decinum > pointvalue Then
                    iflg = True
                    ten1txb2.ForeColor = Color.Red
                    sensorkeisuutxb.Text = ""
                    sensorhoseitxb.Text = ""
                End If
                decinum = ten2txb2.Text.LastIndexOf(".")
                decinum = IIf(decinum > -1, Len(ten2txb2.Text) - 1 - decinum, -1)
                If decinum > pointvalue Then
                    iflg = True
                    ten2txb2.ForeColor = Color.Red
                    sensorkeisuutxb.Text = ""
                    sensorhoseitxb.Text = ""
                End If
            End If
           
            ' Every out-of-range field is marked red before any message, so the user sees all of
            ' them at once.
            If Val(ten1txb.Text) < min Then
                ten1txb.ForeColor = Color.Red
            End If
            If Val(ten1txb2.Text) < min Then
                ten1txb2.ForeColor = Color.Red
            End If
            If Val(ten2txb.Text) < min Then
                ten2txb.ForeColor = Color.Red
            End If
            If Val(ten2txb2.Text) < min Then
                ten2txb2.ForeColor = Color.Red
            End If

            If Val(ten1txb.Text) > max Then
                ten1txb.ForeColor = Color.Red
            End If
            If Val(ten1txb2.Text) > max Then
                ten1txb2.ForeColor = Color.Red
            End If
            If Val(ten2txb.Text) > max Then
                ten2txb.ForeColor = Color.Red
            End If
            If Val(ten2txb2.Text) > max Then
                ten2txb2.ForeColor = Color.Red
            End If

            ' A decimal-digit failure takes priority over range failures; the result boxes were
            ' already emptied when it was flagged.
            If iflg = True Then
                MsgBox(My.Resources.msgbox006, MsgBoxStyle.OkOnly, My.Resources.msg000)
                Exit Sub
            End If
            If (Val(ten1txb.Text) < min) Or (Val(ten1txb2.Text) < min) Or (Val(ten2txb.Text) < min) Or (Val(ten2txb2.Text) < min) Or
                (Val(ten1txb.Text) > max) Or (Val(ten1txb2.Text) > max) Or (Val(ten2txb.Text) > max) Or (Val(ten2txb2.Text) > max) Then
                    MsgBox(My.Resources.msgbox006, MsgBoxStyle.OkOnly, My.Resources.msg000)
                    sensorkeisuutxb.Text = ""
                    sensorhoseitxb.Text = ""
                    Exit Sub
            End If
            ten1 = Val(ten1txb.Text)
            ten2 = Val(ten2txb.Text)
            ' Equal Before points would make the slope divide by zero, so both are marked and the
            ' calculation stops.
            If ten1 = ten2 Then
                ten1txb.ForeColor = Color.Red
                ten2txb.ForeColor = Color.Red

                MsgBox(My.Resources.sensor_016, MsgBoxStyle.OkOnly, My.Resources.msg000)
                sensorkeisuutxb.Text = ""
                sensorhoseitxb.Text = ""
                Exit Sub
            End If
            ten1_change = Val(ten1txb2.Text)
            ten2_change = Val(ten2txb2.Text)
            ' Slope between the two points, rounded to 3 places. Example: ten1=10, ten2=20,
            ' ten1_change=12, ten2_change=32 gives 20/10 = 2.
            keisuu = Math.Round((ten2_change - ten1_change) / (ten2 - ten1), 3)
            sensorkeisuutxb.Text = keisuu
            ' Offset that maps ten1 onto ten1_change, using the already rounded slope, rounded to
            ' pointvalue places: 12 - 10*2 = -8. Math.Round rounds midpoints to even by default.
            hosei = Math.Round((ten1_change - ten1 * keisuu), pointvalue)
            sensorhoseitxb.Text = hosei
        Else
            MsgBox(My.Resources.msgbox073, MsgBoxStyle.OkOnly, My.Resources.msg000)
            sensorkeisuutxb.Text = ""
            sensorhoseitxb.Text = ""
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Only digits, "-", ".", Backspace, Escape and Enter get through. Every other key is
    ''' dropped.
    ''' </summary>
    Private Sub ten1txb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ten1txb.KeyPress, ten2txb.KeyPress, ten1txb2.KeyPress, ten2txb2.KeyPress
        ' sender is used late-bound, so the same code serves all four input boxes. Keys not marked
        ' Handled pass through to the box.
        Select Case e.KeyChar
            Case "0" To "9"
                If sender.forecolor = Color.Red Then
                    sender.forecolor = Color.Black
                End If
                ' Warns when the field already holds seven characters.
                If Len(sender.text) = 7 Then
                    MsgBox(My.Resources.msgbox076, MsgBoxStyle.OkOnly, My.Resources.msg000)
                    Exit Sub
                End If
            Case "-"
                If minus_flg = False Then
                    If sender.forecolor = Color.Red Then
                        sender.forecolor = Color.Black
                    End If
                    If Len(sender.text) = 7 Then
                        MsgBox(My.Resources.msgbox076, MsgBoxStyle.OkOnly, My.Resources.msg000)
                        Exit Sub
                    End If
                    e.handled = True
                Else
                    ' With an empty field the "-" is typed as a leading sign; otherwise the
                    ' field's value is negated in place and the key dropped. Example: "12.50"
                    ' becomes "-12.5", since the text is rebuilt from the number.
                    If sender.text <> "" Then
                        If sender.forecolor = Color.Red Then
                            sender.forecolor = Color.Black
                        End If
                        If Len(sender.text) = 7 Then
                            MsgBox(My.Resources.msgbox076, MsgBoxStyle.OkOnly, My.Resources.msg000)
                            Exit Sub
                        End If
                        sender.text = -1 * Val(sender.text)
                        e.handled = True
                    End If
                End If
            Case "."
                ' With no decimal places, or a point already typed, a point cannot be typed.
                If pointvalue = 0 OrElse InStr(sender.text, ".") > 0 Then
                    If sender.forecolor = Color.Red Then
                        sender.forecolor = Color.Black
                    End If
                    If Len(sender.text) = 7 Then
                        MsgBox(My.Resources.msgbox076, MsgBoxStyle.OkOnly, My.Resources.msg000)
                        Exit Sub
                    End If
                    e.handled = True
                End If
            Case Chr(Keys.Back)
                If sender.forecolor = Color.Red Then
                    sender.forecolor = Color.Black
                End If
            Case Chr(Keys.Left), Chr(Keys.Right)
                ' Arrow keys never reach KeyPress; these codes are "%" and "'", which are dropped.
                e.Handled = True
            Case Chr(Keys.Escape)  'do nothing'
            ' Enter moves focus through the fields in entry order and then to the Output button.
            Case Chr(Keys.Enter)
                If sender.forecolor = Color.Red Then
                    sender.forecolor = Color.Black
                End If
                If sender Is ten1txb Then
                    ten2txb.Focus()
                ElseIf sender Is ten2txb Then
                    ten1txb2.Focus()
                ElseIf sender Is ten1txb2 Then
                    ten2txb2.Focus()
                ElseIf sender Is ten2txb2 Then
                    outputbut.Focus()
                End If
            Case Else
                e.Handled = True
        End Select
    End Sub
    Private Sub cancelbut_Click(sender As Object, e As EventArgs) Handles cancelbut.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Drops typed characters, so the choice can only be changed by picking from the list.
    ''' </summary>
    Private Sub pointcbx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles pointcbx.KeyPress
        e.Handled = True
    End Sub
    Private Sub inputtypecbx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles inputtypecbx.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Keeps pointvalue in step with the list. The &gt;= 0 test skips a cleared selection, and only
    ''' types 30 to 35 have their range rescaled, since the others use a fixed number of places.
    ''' </summary>
    Private Sub pointcbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pointcbx.SelectedIndexChanged
        pointvalue = pointcbx.SelectedIndex
        If pointvalue >= 0 Then
            Select Case inputtypecbx.SelectedIndex
                Case 30, 31, 32, 33, 34, 35
                    max = InpSens(inputtypecbx.SelectedIndex * 4 + 1) / 10 ^ pointvalue
                    min = InpSens(inputtypecbx.SelectedIndex * 4 + 0) / 10 ^ pointvalue
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Empties inputs and results and removes red marks; the type, decimal places and range stay as
    ''' they are.
    ''' </summary>
    Private Sub clearbut_Click(sender As Object, e As EventArgs) Handles clearbut.Click
        If ten1txb.ForeColor = Color.Red Then
            ten1txb.ForeColor = Color.Black
        End If
        If ten2txb.ForeColor = Color.Red Then
            ten2txb.ForeColor = Color.Black
        End If
        If ten1txb2.ForeColor = Color.Red Then
            ten1txb2.ForeColor = Color.Black
        End If
        If ten2txb2.ForeColor = Color.Red Then
            ten2txb2.ForeColor = Color.Black
        End If
        ten1txb.Text = ""
        ten2txb.Text = ""
        ten1txb2.Text = ""
        ten2txb2.Text = ""
        sensorkeisuutxb.Text = ""
        sensorhoseitxb.Text = ""
    End Sub
End Class
