''' <summary>
''' Shows a dialog of radio buttons for choosing one setting value for the item number passed in
''' TxtnCom, starting from the current value passed in TxtValue, and hands the choice on for
''' writing. Load builds the buttons, taking their count from OCK.SHI.HightSet (or two for items 33
''' and 107 in some states) and their captions from numbered Selmsg resources, then checks the
''' button for the current value. Leaving a button, or pressing Return on it, copies its index into
''' TxtValue as decimal and into TxtKekka as four hex digits. BtnOk_Click compares that with the
''' value read at load and, on a change, fills OCK.Sdt and sets MonStat flags before the form
''' closes.
''' </summary>
Public Class SubDisp_Select
    '戻り値取得用

    Public MyOpt() As RadioButton

    ''' <summary>
    ''' Current value read from TxtValue in Load; BtnOk_Click compares the chosen value against it
    ''' to decide whether anything is written.
    ''' </summary>
    Dim DataSD As Short

    ''' <summary>
    ''' Item number read from TxtnCom in Load; it picks the caption range, the special cases for
    ''' items 33, 85 and 107, and the write branch in BtnOk_Click.
    ''' </summary>
    Dim nCom As Short
    'ボタンのコントロール
    Private Sub SubSelect_BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' BtnCancel.Click is also handled by BtnOk_Click, which clears the SetCancel_ware bit of
        ' RunStat and then closes the form too.
        Me.Close()


    End Sub

    'ラジオボタンのコントロール
    Private Sub OptButton_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        '処理済の場合後続のイベントを発生させない
        If e.Handled Then Exit Sub

        ' Keys arrive as characters, so the Keys values are turned into their character codes
        ' before they are compared.
        Select Case e.KeyChar
            Case Chr(Keys.Escape)
                BtnCancel.PerformClick()
                Exit Sub
            Case Chr(Keys.Return)
                ' TabIndex was set equal to the array index in Load, so this finds the sender's
                ' own button; calling Validated first puts its value in TxtValue and TxtKekka
                ' before OK reads them.
                OptButton_Validated(MyOpt(sender.tabindex), Nothing)
                BtnOK.PerformClick()
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Handles Validated for every generated button and is also called directly on Return; the
    ''' option's TabIndex is the value chosen.
    ''' </summary>
    Public Sub OptButton_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim lPCData As Short
        ' Example: TabIndex 10 gives Hex "A", padded to "0000A", whose right four characters are
        ' "000A".
        Dim str16 As String
        '選択されたラジオボタン（指示値）
        lPCData = Val(sender.tabindex)
        '対応する設定値(HEX値）
        str16 = Microsoft.VisualBasic.Right("0000" & Hex(lPCData), 4)

        '表示上の設定値
        TxtValue.Text = CStr(lPCData)
        'HEX表示の設定値
        TxtKekka.Text = str16

    End Sub
    ''' <summary>
    ''' The title and cancel caption come from resources and can only be set once
    ''' InitializeComponent has created the controls.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.Text = My.Resources.msg037
        BtnCancel.Text = My.Resources.msg066
        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    Private Sub SubDisp_Select_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' フォームがセンタリングされるように、 Top  Left を設定します
        Dim sngLeft As Single = CSng(((MainDisp.Width - Me.Width) / 2) + MainDisp.Left)
        ' Centers the dialog over MainDisp; the two checks below keep it from going past the top
        ' or left edge of the screen.
        Dim sngTop As Single = CSng(((MainDisp.Height - Me.Height) / 2) + MainDisp.Top)

        If 0 > sngTop Then sngTop = 0
        If 0 > sngLeft Then sngLeft = 0

        MyBase.Top = CInt(sngTop)
        MyBase.Left = CInt(sngLeft)

        ' The caller must fill TxtnCom and TxtValue before the form is shown, because the code
        ' below reads the item number and the current value from them.
        If TxtnCom.Text = "" Then
            Me.Close()
        End If

        ' Start index of the Selmsg captions, looked up by a value taken from five bits of Com_Sbt
        ' for the item; the table has 32 entries.
        Dim selmsgStarts() As Short = {0, 179, 185, 9, 45, 0, 0, 64, 93, 0, 0, 80, 197, 97, 167, 195, 173, 175, 177, 116, _
                        118, 122, 125, 90, 95, 100, 128, 130, 135, 147, 102, 169}
        Dim TopPos As Short
        Dim lWk2 As Short
        Dim CntSt As Short
        Dim selmsgStart As Short
        Dim MtsukaFlg As Integer
        Dim cgyousu As Short

        ' TopPos is the highest option index, so the dialog shows TopPos + 1 buttons.
        TopPos = CShort(OCK.SHI.HightSet)
        nCom = CShort(Val(TxtnCom.Text))
        DataSD = CShort(Val(TxtValue.Text))

        'selmsgXXXの開始番号
        CntSt = CShort(RollRight(Com_Sbt(nCom) And &H1F00, 8))
        'ダイアログの行数によりselmsgXXXの開始番号を制御
        selmsgStart = selmsgStarts(CntSt)


        ' Items 33 and 107 can switch to a two-option dialog with captions from a different
        ' resource range, depending on the device state below.
        Select Case nCom
            Case 33
                If OCK.PID <> Ecst._PID Then
                    selmsgStart = 182
                    TopPos = 1
                End If
            Case 107
                ' Three states are told apart by whether fields 83 and 84 of DataRD for ReadNo1
                ' equal &H12 and by bit &H2 of OPUSENew; BtnOk_Click tests the same three
                ' conditions again.
                If Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) <> &H12 Then
                    selmsgStart = 191
                    TopPos = 1
                ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                    selmsgStart = 191
                    TopPos = 1
                ElseIf (OPUSENew(ReadNo1) And &H2) > 0 AndAlso Val(DataRD(ReadNo1, 83)) <> &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                    selmsgStart = 193
                    TopPos = 1
                End If

            Case Else
        End Select

        ' Bounds 0 to TopPos, so MyOpt holds TopPos + 1 buttons.
        ReDim MyOpt(TopPos)


        For lWk2 = 0 To TopPos

            MyOpt(lWk2) = New RadioButton()
            ' With 19 or 20 buttons the list wraps every 10 rows, otherwise every 12; cgyousu is
            ' the row within the current column.
            If TopPos = 18 Or TopPos = 19 Then
                '改行
                cgyousu = CShort(IIf(lWk2 < 10, lWk2, _
                                     IIf(lWk2 < 20, lWk2 - 10, lWk2 - 20)))
            Else
                '改行
                cgyousu = CShort(IIf(lWk2 < 12, lWk2, _
                                     IIf(lWk2 < 24, lWk2 - 12, lWk2 - 24)))
            End If

            With MyOpt(lWk2)

                .Name = "MyOpt" & Format(lWk2, "00")


                ' Example in the 12-row layout: option 14 is on row 2, so Top is 20 + 25 * 2 = 70.
                .Top = 20 + (25 * cgyousu)
                .AutoSize = True
                '改列
                If TopPos = 18 Or TopPos = 19 Then
                    ' CInt(True) is -1 in Visual Basic, so Math.Abs turns each comparison into 0
                    ' or 1 and each column boundary passed adds 240 pixels; option 14 in the
                    ' 12-row layout gets Left 260.
                    .Left = 20 + (240 * Math.Abs(CInt(lWk2 > 9))) + _
                                     (240 * Math.Abs(CInt(lWk2 > 19)))
                Else
                    .Left = 20 + (240 * Math.Abs(CInt(lWk2 > 11))) + _
                                     (240 * Math.Abs(CInt(lWk2 > 23)))
                End If

                .Font = New Font("MS UI Gothic", 10)

                ' OptButton_KeyPress and OptButton_Validated rely on TabIndex matching the array
                ' index and the option's value.
                .TabIndex = lWk2

                ' The key is Selmsg plus a three-digit index, e.g. selmsgStart 9 and option 2 give
                ' "Selmsg011". A missing key returns Nothing, leaving the option without text.
                .Text = My.Resources.ResourceManager.GetString("Selmsg" & Format(selmsgStart + lWk2, "000"))
            End With

            ' Buttons are created at run time, so their handlers are attached by hand here and not
            ' through Handles.
            GrBoxName.Controls.Add(MyOpt(lWk2))


            AddHandler MyOpt(lWk2).Validated, AddressOf OptButton_Validated
            AddHandler MyOpt(lWk2).KeyPress, AddressOf OptButton_KeyPress
        Next


        '前回の項目は選択しとく
        If DataSD > TopPos Then
            ' The stored value is above the highest index; for item 107 in its two-option states
            ' the four stored values 0 to 3 fold onto two buttons, and every other case falls back
            ' to option 0.
            If nCom = 107 Then
                If TopPos = 1 Then
                    If Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) <> &H12 Then
                        ' In the first two states stored values 0 and 2 select option 0; in the
                        ' third, 0 and 1 do.
                        If DataSD = 0 Or DataSD = 2 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        If DataSD = 0 Or DataSD = 2 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) > 0 AndAlso Val(DataRD(ReadNo1, 83)) <> &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        If DataSD = 0 Or DataSD = 1 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    Else
                        MyOpt(0).Checked = True
                        MtsukaFlg = 0
                    End If

                Else
                    MyOpt(0).Checked = True
                    MtsukaFlg = 0

                End If
            Else
                MyOpt(0).Checked = True
                MtsukaFlg = 0
            End If

        Else
            ' A negative stored value is treated as 0, which is then a valid index.
            If DataSD < 0 Then DataSD = 0
            If nCom = 107 Then
                ' If none of the three states matches here, no button is checked and MtsukaFlg
                ' keeps its default of 0.
                If TopPos = 1 Then
                    If Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) <> &H12 Then
                        If DataSD = 0 Or DataSD = 2 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        If DataSD = 0 Or DataSD = 2 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) > 0 AndAlso Val(DataRD(ReadNo1, 83)) <> &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        If DataSD = 0 Or DataSD = 1 Then
                            MyOpt(0).Checked = True
                            MtsukaFlg = 0
                        Else
                            MyOpt(1).Checked = True
                            MtsukaFlg = 1
                        End If
                    End If

                Else
                    ' Otherwise the stored value is itself the index of the button to check.
                    MyOpt(DataSD).Checked = True
                    MtsukaFlg = DataSD
                End If
            Else
                MyOpt(DataSD).Checked = True
                MtsukaFlg = DataSD
            End If
        End If

        '非表示案件
        If nCom = 85 Then
            ' For item 85 the last option is shown or hidden depending on bits of SETTYPE, OPUSE
            ' and field 84 of DataRD for ReadNo1.
            If (SETTYPE(ReadNo1) And &H1) > 0 AndAlso (SETTYPE(ReadNo1) And &H2) > 0 AndAlso (SETTYPE(ReadNo1) And &H4) = 0 Then
                MyOpt(TopPos).Visible = True
            ElseIf (OPUSE(ReadNo1) And &H2) > 0 AndAlso (OPUSE(ReadNo1) And &H100) > 0 Then
                'VAV付ダクトスタット有  LgtStatにあるVAVを非表示<非表示解除)
                If DataRD(ReadNo1, 84) <> 19 Then
                    MyOpt(TopPos).Visible = False
                End If

            End If
        End If


        ' MtsukaFlg is the index of the button checked above.
        MyOpt(MtsukaFlg).CausesValidation = True

        If TopPos = 18 Or TopPos = 19 Then
            ' In the 10-row layout option 9 sits on the lowest row; 35 pixels are left under it.
            GrBoxName.Height = MyOpt(9).Top + 35

        Else
            ' Past 12 options, option 11 is the lowest row.
            GrBoxName.Height = MyOpt(Math.Min(TopPos, 11)).Top + 35

        End If


        ' The buttons are placed below the group box, and setting the minimum and maximum size to
        ' the same value keeps the dialog from being resized.
        BtnOK.Top = GrBoxName.Height + 40
        BtnCancel.Top = BtnOK.Top
        Me.Height = BtnOK.Top + 100
        Me.MaximumSize = New System.Drawing.Size(Me.Width, Me.Height)
        Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click, BtnCancel.Click
        ' Pending window messages are handled before the flags below are read or changed.
        System.Windows.Forms.Application.DoEvents()
        If (RunStat And E_statOPR.SetCancel_ware) Then RunStat = RunStat And Not E_statOPR.SetCancel_ware

        ' This handler serves both buttons, so the control's name picks the branch; Cancel writes
        ' nothing and falls through to close.
        Select Case sender.name
            Case "BtnOK"
                If nCom = 107 Then
                    ' Item 107 in its two-option states: TxtValue holds the option index 0 or 1,
                    ' which is turned back into a stored value, and a write happens only when the
                    ' option differs from the one matching DataSD.
                    If Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) <> &H12 Then
                        If DataSD = 1 Or DataSD = 3 Then
                            ' Until a button is validated, TxtValue still holds the value the
                            ' caller passed in, so an unchanged dialog does not match 0 or 1 here
                            ' and nothing is written.
                            If Val(Me.TxtValue.Text) = 0 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(0)
                                OCK.Sdt.strData = "0000"
                                ' Bit &H8 set: bits &H800 and &H1000 are cleared and &H200 is set
                                ' instead of setting &H1800.
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        Else
                            If Val(Me.TxtValue.Text) = 1 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(1)
                                OCK.Sdt.strData = "0001"
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) = 0 AndAlso Val(DataRD(ReadNo1, 83)) = &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        If DataSD = 1 Or DataSD = 3 Then
                            If Val(Me.TxtValue.Text) = 0 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(0)
                                OCK.Sdt.strData = "0000"
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        Else
                            If Val(Me.TxtValue.Text) = 1 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(1)
                                OCK.Sdt.strData = "0001"
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        End If
                    ElseIf (OPUSENew(ReadNo1) And &H2) > 0 AndAlso Val(DataRD(ReadNo1, 83)) <> &H12 AndAlso Val(DataRD(ReadNo1, 84)) = &H12 Then
                        ' In the third state option 1 is written as 2 ("0002"), matching the Load
                        ' rule where stored 2 and 3 select option 1.
                        If DataSD = 2 Or DataSD = 3 Then
                            If Val(Me.TxtValue.Text) = 0 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(0)
                                OCK.Sdt.strData = "0000"
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        Else
                            If Val(Me.TxtValue.Text) = 1 Then
                                MonStat = MonStat Or &H400S
                                OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                                OCK.Sdt.shtData = CStr(2)
                                OCK.Sdt.strData = "0002"
                                If (MonStat And &H8) <> 0 Then '通信中の場合
                                    MonStat = MonStat And &HFFFFE7FF
                                    MonStat = MonStat Or &H200S 'キューに記録
                                Else
                                    MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                                End If

                            End If
                        End If

                    Else
                        ' Outside the three states, any change is written using the decimal value
                        ' and the hex text from the dialog.
                        If DataSD <> Val(Me.TxtValue.Text) Then
                            MonStat = MonStat Or &H400S
                            OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                            OCK.Sdt.shtData = CStr(Val(Me.TxtValue.Text))
                            OCK.Sdt.strData = Me.TxtKekka.Text
                            If (MonStat And &H8) <> 0 Then '通信中の場合
                                MonStat = MonStat And &HFFFFE7FF
                                MonStat = MonStat Or &H200S 'キューに記録
                            Else
                                MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                            End If
                        End If
                    End If

                ElseIf nCom = 33 Then

                    ' Item 33 writes on any change, and also when value 2 is chosen again while
                    ' MonStat bit &H8 is set and the AT_bit of STATUS is clear.
                    If DataSD <> Val(Me.TxtValue.Text) Then
                        MonStat = MonStat Or &H400S
                        OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                        OCK.Sdt.shtData = CStr(Val(Me.TxtValue.Text))
                        OCK.Sdt.strData = Me.TxtKekka.Text

                        If (MonStat And &H8) <> 0 Then '通信中の場合
                            MonStat = MonStat And &HFFFFE7FF
                            MonStat = MonStat Or &H200S 'キューに記録
                        Else
                            MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                        End If
                    Else
                        If DataSD = 2 AndAlso (MonStat And &H8) <> 0 AndAlso ((STATUS(ReadNo1) And AT_bit) = 0) Then
                            MonStat = MonStat Or &H400S
                            OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                            OCK.Sdt.shtData = CStr(Val(Me.TxtValue.Text))
                            OCK.Sdt.strData = Me.TxtKekka.Text
                            ' This branch is only reached with bit &H8 set, so it always takes the
                            ' &H200 path.
                            If (MonStat And &H8) <> 0 Then '通信中の場合
                                MonStat = MonStat And &HFFFFE7FF
                                MonStat = MonStat Or &H200S 'キューに記録
                            Else
                                MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                            End If
                        End If

                    End If
                Else
                    ' Other items: OCK.Sdt is filled before the checks below, so it is already
                    ' overwritten even when the confirmation is declined.
                    If DataSD <> Val(Me.TxtValue.Text) Then
                        OCK.Sdt.shtKmk = CStr(Val(Me.TxtnCom.Text))
                        OCK.Sdt.shtData = CStr(Val(Me.TxtValue.Text))
                        OCK.Sdt.strData = Me.TxtKekka.Text

                        '入力禁止の場合
                        If OCK.Sdt.shtKmk = 72 Then
                            ' Item 72 stops the main timer as soon as the change is accepted,
                            ' before any confirmation.
                            MainDisp.tmMain.Stop()
                        End If

                        ' Writing 0 to item 108 asks for confirmation first; any answer other than
                        ' OK skips the MonStat flags and only closes the form.
                        If OCK.Sdt.shtKmk = 108 AndAlso OCK.Sdt.shtData = 0 Then
                            Dim wMsgExe As String
                            wMsgExe = CStr(MsgBox(My.Resources.msgbox124, vbQuestion + vbOKCancel, My.Resources.msg000))
                            If wMsgExe <> (vbOK) Then
                                GoTo SD_SelBtn_End
                            End If
                        End If

                        ' Bit &H400 is set here and not together with OCK.Sdt above, so that a
                        ' declined confirmation leaves it clear.
                        MonStat = MonStat Or &H400S
                        If (MonStat And &H8) <> 0 Then '通信中の場合
                            MonStat = MonStat And &HFFFFE7FF
                            MonStat = MonStat Or &H200S 'キューに記録
                        Else
                            MonStat = MonStat Or &H1800S    '書き込みフラグと復旧フラグを有効
                        End If
                    End If

                End If

            Case "BtnCancel"

        End Select

' OK, Cancel and a declined confirmation all end here, so the form closes on every path.
SD_SelBtn_End:
        Me.Close()
    End Sub

End Class
