' Builds the main form's item display when the form loads. It creates fourteen group boxes on six
' tab pages and 118 rows, numbered 0 to 117, each made of a button, a value label and an item-name
' label held in three parallel arrays that share one index. The passes run in a fixed order
' because each later pass places its controls from an earlier one: text labels take their Top from
' the buttons, and name labels take their Left from the text labels. Group 2 also hosts the
' pattern guide control, so UctLoad needs the groups from BtnTxtlbl_Make, and PaternLoad needs
' both uct and the grid of text labels 5 to 31. Every row control stores its index as a string in
' Tag, and all buttons share one click handler.
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form


#Region "Device表示前のTab・Button・Labeの生成"

    '---------------------------------------------------------------------------------------
    '   Procedure   : BtnTxtlbl_Make
    '   Description : Initial Make Button & Label & GroupBox
    '   Rev.        :
    '---------------------------------------------------------------------------------------
    '
    Private Sub BtnTxtlbl_Make()                                                    ' Make Button & Label
        Dim lp1 As Integer = 0

        ' ReDim with an upper bound of 117 gives 118 slots, 0 to 117, which matches every loop
        ' below.
        ReDim BCSBut(117)                                                           'Button array define
        ReDim BCSText(117)                                                          ' Text Labe array define
        ReDim BCSLbl(117)                                                           'Item Name Labe array define

        'TabPage Control
        ReDim tabgrb(13)
        ' All 14 group boxes share Left = 5, and each one's width is its tab page's width minus
        ' 10, which leaves a 5-pixel margin on both sides.
        For lp1 = 0 To 13
            tabgrb(lp1) = New GroupBox()
            With tabgrb(lp1)
                .Name = "Tab_grb" & lp1.ToString
                .Left = 5
                Select Case lp1
                    Case 0, 1, 2
                        .Text = My.Resources.tabgrb00
                    Case Else
                        ' Groups 0 to 2 share the tabgrb00 caption, and later groups shift down by
                        ' two: group 3 reads "tabgrb01" and group 13 reads "tabgrb11".
                        .Text = My.Resources.ResourceManager.GetString("tabgrb" & Format(lp1 - 2, "00"))
                End Select
            End With
        Next lp1

        tabgrb(0).Width = TabPage1.Width - 10
        tabgrb(0).Height = 45

        tabgrb(1).Top = 5
        tabgrb(1).Width = TabPage1.Width - 10
        tabgrb(1).Height = 119
        tabgrb(1).Top = 5

        tabgrb(2).Width = TabPage1.Width - 10
        ' Group 2 leaves 205 pixels of the page free. Group 12 sits in that space (see its Top
        ' below), and the axis text grid is placed relative to this height.
        tabgrb(2).Height = TabPage1.Height - 5 - 200

        tabgrb(2).Top = 5

        tabgrb(3).Width = TabPage2.Width - 10
        tabgrb(3).Height = 407
        tabgrb(3).Top = 5

        tabgrb(4).Width = TabPage2.Width - 10
        tabgrb(4).Height = 190
        ' Stacked groups take their Top from the Bottom of the group above plus 10, so a height
        ' change moves every group below it.
        tabgrb(4).Top = tabgrb(3).Bottom + 10


        tabgrb(5).Width = TabPage3.Width - 10
        tabgrb(5).Height = 165
        tabgrb(5).Top = 5

        tabgrb(6).Width = TabPage3.Width - 10
        tabgrb(6).Height = 165
        tabgrb(6).Top = tabgrb(5).Bottom + 10


        tabgrb(7).Width = TabPage3.Width - 10
        tabgrb(7).Height = 70
        tabgrb(7).Top = tabgrb(6).Bottom + 10


        tabgrb(8).Width = TabPage3.Width - 10
        tabgrb(8).Height = 70
        tabgrb(8).Top = tabgrb(7).Bottom + 10

        tabgrb(9).Width = TabPage4.Width - 10
        tabgrb(9).Height = 240
        tabgrb(9).Top = 5

        tabgrb(10).Width = TabPage5.Width - 10
        tabgrb(10).Height = 335
        tabgrb(10).Top = 5

        tabgrb(11).Width = TabPage6.Width - 10
        tabgrb(11).Height = 410
        tabgrb(11).Top = 5

        tabgrb(12).Width = TabPage1.Width - 10
        tabgrb(12).Height = 176
        ' Anchored from the page bottom rather than stacked, so it fills the space that group 2
        ' leaves under itself on TabPage1.
        tabgrb(12).Top = TabPage1.Bottom - 166 - 45

        tabgrb(13).Width = TabPage6.Width - 10
        tabgrb(13).Height = 95
        tabgrb(13).Top = tabgrb(11).Bottom + 10


        '   Add GroupBox to the Tab1
        TabPage1.Controls.Add(tabgrb(0))
        ' TabVisible flags are set in the order the groups are added. Flags 0 to 11 match group
        ' indexes, but flag 12 follows group 13 and flag 13 follows group 12.
        Var_declare.TabVisible(0) = True
        TabPage1.Controls.Add(tabgrb(1))
        Var_declare.TabVisible(1) = True
        TabPage1.Controls.Add(tabgrb(2))
        Var_declare.TabVisible(2) = True
        '   Add GroupBox to the Tab2
        TabPage2.Controls.Add(tabgrb(3))
        Var_declare.TabVisible(3) = True
        TabPage2.Controls.Add(tabgrb(4))
        Var_declare.TabVisible(4) = True
        '   Add GroupBox to the Tab3
        TabPage3.Controls.Add(tabgrb(5))
        Var_declare.TabVisible(5) = True
        TabPage3.Controls.Add(tabgrb(6))
        Var_declare.TabVisible(6) = True
        TabPage3.Controls.Add(tabgrb(7))
        Var_declare.TabVisible(7) = True
        TabPage3.Controls.Add(tabgrb(8))
        Var_declare.TabVisible(8) = True

        '   Add GroupBox to the Tab4
        TabPage4.Controls.Add(tabgrb(9))
        Var_declare.TabVisible(9) = True
        '   Add GroupBox to the Tab5
        TabPage5.Controls.Add(tabgrb(10))
        Var_declare.TabVisible(10) = True
        '   Add GroupBox to the Tab6
        TabPage6.Controls.Add(tabgrb(11))
        Var_declare.TabVisible(11) = True
        TabPage6.Controls.Add(tabgrb(13))
        Var_declare.TabVisible(12) = True
        TabPage1.Controls.Add(tabgrb(12))
        Var_declare.TabVisible(13) = True

        ' One pass creates all three controls of each row, so the later passes can rely on every
        ' array slot holding a control.
        For lp1 = 0 To 117                                                          'BCx-201Mは0～117の118個
            BCSBut(lp1) = New Button                                                'ボタン　配列生成
            BCSText(lp1) = New Label                                                'Text Labe array　配列生成
            BCSLbl(lp1) = New Label                                                 'Item Name Labe array　配列生成

            'Button 生成
            With BCSBut(lp1)
                .AutoSize = False
                .Name = "BCS_but" & Format(lp1 + 1, "000")
                .TextAlign = ContentAlignment.MiddleLeft                                 'テキストポジション
                If lp1 < 114 Then
                    ' Buttons 0 to 113 read resource keys btn001 to btn114. From index 114 the key
                    ' skips nine numbers, so 114 reads "btn124" and 116 reads "btn126".
                    .Text = My.Resources.ResourceManager.GetString("btn" & Format(lp1 + 1, "000"))
                Else
                    .Text = My.Resources.ResourceManager.GetString("btn" & Format(lp1 + 1 + 9, "000"))
                End If


                If lp1 = 117 Then .Text = My.Resources.ResourceManager.GetString("btn127")

                .Left = 10
                .Width = 250
                .Height = 22
                .TabIndex = lp1
                ' Tag holds the row index as text, the same value as TabIndex, and it is set the
                ' same way on the text and name labels.
                .Tag = lp1.ToString
                .BackColor = Color.Transparent
                rectanglebut(BCSBut(lp1), "Button_BCx1")
            End With

            'Label 生成 各項目名Display用
            With BCSLbl(lp1)
                .AutoSize = False
                .Name = "BCS_lbl" & Format(lp1 + 1, "000")
                .Width = 100
                .Height = 22
                .TabIndex = lp1
                .Tag = lp1.ToString
            End With

        Next lp1

        For lp1 = 0 To 117
            ' The first row of each group sits at Top 15, and later rows step down 24 pixels. For
            ' example, in group 3 index 33 gets (33-32)*24+15 = 39 and index 47 gets 375.
            Select Case lp1                                                         ' Button Position & TabSet
                Case 0
                    BCSBut(lp1).Top = 15
                    tabgrb(0).Controls.Add(BCSBut(lp1))
                Case 1
                    BCSBut(lp1).Top = 15
                    tabgrb(1).Controls.Add(BCSBut(lp1))
                Case 2 To 4

                    ' Row 1 is the first row at 15, so rows 2 to 4 continue at 39, 63 and 87 in
                    ' the same group.
                    BCSBut(lp1).Top = (lp1 - 1) * 24 + 15
                    tabgrb(1).Controls.Add(BCSBut(lp1))
                Case 5          ' Axis Name
                    BCSBut(lp1).Top = 15
                    tabgrb(2).Controls.Add(BCSBut(lp1))
                    ' Axis-area buttons 5 to 31 are added but hidden. In that group the visible
                    ' grid is made of their text labels, which are repositioned in the next pass.
                    BCSBut(lp1).Visible = False
                Case 6 To 31
                    BCSBut(lp1).Top = (lp1 - 5) * 24 + 15
                    tabgrb(2).Controls.Add(BCSBut(lp1))
                    BCSBut(lp1).Visible = False
                Case 32
                    BCSBut(lp1).Top = 15
                    tabgrb(3).Controls.Add(BCSBut(lp1))
                Case 33 To 47
                    BCSBut(lp1).Top = (lp1 - 32) * 24 + 15
                    tabgrb(3).Controls.Add(BCSBut(lp1))
                Case 48
                    BCSBut(lp1).Top = 15
                    tabgrb(4).Controls.Add(BCSBut(lp1))
                Case 49 To 54
                    BCSBut(lp1).Top = (lp1 - 48) * 24 + 15
                    tabgrb(4).Controls.Add(BCSBut(lp1))
                Case 55
                    BCSBut(lp1).Top = 15
                    tabgrb(5).Controls.Add(BCSBut(lp1))
                Case 56 To 60
                    BCSBut(lp1).Top = (lp1 - 55) * 24 + 15
                    tabgrb(5).Controls.Add(BCSBut(lp1))
                Case 61
                    BCSBut(lp1).Top = 15
                    tabgrb(6).Controls.Add(BCSBut(lp1))
                Case 62 To 66
                    BCSBut(lp1).Top = (lp1 - 61) * 24 + 15
                    tabgrb(6).Controls.Add(BCSBut(lp1))
                Case 67
                    BCSBut(lp1).Top = 15
                    tabgrb(7).Controls.Add(BCSBut(lp1))
                Case 68
                    BCSBut(lp1).Top = (lp1 - 67) * 24 + 15
                    tabgrb(7).Controls.Add(BCSBut(lp1))
                Case 69
                    BCSBut(lp1).Top = 15
                    tabgrb(8).Controls.Add(BCSBut(lp1))
                Case 70
                    BCSBut(lp1).Top = (lp1 - 69) * 24 + 15
                    tabgrb(8).Controls.Add(BCSBut(lp1))
                Case 71
                    BCSBut(lp1).Top = 15
                    tabgrb(9).Controls.Add(BCSBut(lp1))
                Case 72 To 79
                    BCSBut(lp1).Top = (lp1 - 71) * 24 + 15
                    tabgrb(9).Controls.Add(BCSBut(lp1))
                Case 80
                    BCSBut(lp1).Top = 15
                    tabgrb(10).Controls.Add(BCSBut(lp1))
                Case 81 To 92
                    BCSBut(lp1).Top = (lp1 - 80) * 24 + 15
                    tabgrb(10).Controls.Add(BCSBut(lp1))
                Case 93
                    BCSBut(lp1).Top = 15
                    tabgrb(11).Controls.Add(BCSBut(lp1))
                Case 94 To 107
                    BCSBut(lp1).Top = (lp1 - 93) * 24 + 15
                    tabgrb(11).Controls.Add(BCSBut(lp1))
                ' Index 117 joins group 11 one row below that group's last numbered row: index 107
                ' is at (107-93)*24+15 = 351, and 351 + 24 = 375.
                Case 117
                    BCSBut(lp1).Top = 375
                    tabgrb(11).Controls.Add(BCSBut(lp1))

                Case 108
                    ' Group 12 starts its rows at 20 instead of 15, so index 109 gets 44 and index
                    ' 113 gets 140.
                    BCSBut(lp1).Top = 20
                    tabgrb(12).Controls.Add(BCSBut(lp1))
                Case 109 To 113
                    BCSBut(lp1).Top = (lp1 - 108) * 24 + 20
                    tabgrb(12).Controls.Add(BCSBut(lp1))
                Case 114
                    BCSBut(lp1).Top = 15
                    tabgrb(13).Controls.Add(BCSBut(lp1))
                Case 115 To 116
                    BCSBut(lp1).Top = (lp1 - 114) * 24 + 15
                    tabgrb(13).Controls.Add(BCSBut(lp1))


            End Select
            'Label 表示用Visible/Unvisible initialの初期化
            Var_declare.BtnVisible(lp1) = True
            'Buttonテキストの外部出力
            Var_declare.BtnExport(lp1) = False

            ' Button Click Event 取り込み
            'PropertyGrid用のボタン取り込み
            AddHandler BCSBut(lp1).Click, AddressOf BCSButton_Click

        Next lp1

        'Text Label Position & TabSet
        For lp1 = 0 To 117
            ' This pass must follow the button pass, because each text label's Top is copied from
            ' its button's Top plus 1.
            With BCSText(lp1)
                .Name = "BCS_Text" & Format(lp1 + 1, "000")
                .TabIndex = lp1
                .Tag = lp1.ToString
                .AutoSize = False
                .BackColor = Color.White
                .BorderStyle = BorderStyle.FixedSingle
                .Left = 265
                .Width = 354
                .Height = 20
                .Top = BCSBut(lp1).Top + 1
                Select Case lp1
                    ' The listed indexes keep the 354-wide, left-aligned label. All other rows are
                    ' narrowed to 70 pixels and right-aligned, and that width sets where their
                    ' name label starts.
                    Case 32, 44, 48, 57, 60, 63, 66, 71, 74, 80, 81, 82, 83, 84, 87, 89, 90, 93, 94, 96, 98, 99, 100, 101, 106, 107, 114, 117
                        .TextAlign = ContentAlignment.MiddleLeft                                 'テキストポジション
                    Case Else
                        .Size = New Point(70, 20)
                        .TextAlign = ContentAlignment.MiddleRight                                 'テキストポジション
                End Select
            End With

            Select Case lp1                                                         ' Text Label Position & TabSet
                Case 0
                    tabgrb(0).Controls.Add(BCSText(lp1))
                Case 1 To 4

                    tabgrb(1).Controls.Add(BCSText(lp1))
                Case 5 To 31          ' Axis Name

                    ' The axis labels form a nine-column grid inside group 2: 70 pixels are
                    ' reserved on the left and the rest is split into nine equal column widths.
                    BCSText(lp1).Width = (tabgrb(2).Width - 70) \ 9
                    BCSText(lp1).Height = 30
                    BCSText(lp1).Font = New Font("MS UI Gothic", 12)                                            '末文字が欠ける場合があるため
                    ' Columns are 1 pixel wider than a label, and each column holds three
                    ' consecutive indexes. Indexes 5 to 7 land in column 0 at Left 60, and 29 to
                    ' 31 land in column 8.
                    BCSText(lp1).Left = (((tabgrb(2).Width - 70) \ 9) + 1) * ((lp1 - 5) \ 3) + 60
                    ' This simplifies to group height - 134 + 31 * row, where row is (index - 5)
                    ' Mod 3, so each column stacks three 30-high labels 31 pixels apart.
                    BCSText(lp1).Top = tabgrb(2).Height + 200 - 64 + 31 * ((lp1 - 5) Mod 3) - 270

                    'テキストラベルのマウス左クリックイベント
                    'PTN・速度・ＳＶ値手入力設定画面表示
                    AddHandler BCSText(lp1).Click, AddressOf BCSText_Click

                    tabgrb(2).Controls.Add(BCSText(lp1))

                Case 32 To 47
                    tabgrb(3).Controls.Add(BCSText(lp1))
                Case 48 To 54
                    tabgrb(4).Controls.Add(BCSText(lp1))
                Case 55 To 60
                    tabgrb(5).Controls.Add(BCSText(lp1))
                Case 61 To 66
                    tabgrb(6).Controls.Add(BCSText(lp1))
                Case 67 To 68
                    tabgrb(7).Controls.Add(BCSText(lp1))
                Case 69 To 70
                    tabgrb(8).Controls.Add(BCSText(lp1))
                Case 71 To 79
                    tabgrb(9).Controls.Add(BCSText(lp1))
                Case 80 To 92
                    tabgrb(10).Controls.Add(BCSText(lp1))
                Case 93 To 107
                    tabgrb(11).Controls.Add(BCSText(lp1))
                Case 117
                    tabgrb(11).Controls.Add(BCSText(lp1))
                Case 108 To 113
                    tabgrb(12).Controls.Add(BCSText(lp1))
                Case 114 To 116
                    tabgrb(13).Controls.Add(BCSText(lp1))
            End Select
        Next lp1

        'Labe for Item Name

        For lp1 = 0 To 117
            ' Name labels stay empty here and sit 5 pixels to the right of their text label, so
            ' this pass must come after the text label widths are final.
            With BCSLbl(lp1)
                .TabIndex = lp1
                .Tag = lp1.ToString
                .AutoSize = False
                .Left = BCSText(lp1).Right + 5
                .Top = BCSBut(lp1).Top + 4
                .Text = ""
            End With

            Select Case lp1                                                         ' Text Label Position & TabSet
                Case 0
                    tabgrb(0).Controls.Add(BCSLbl(lp1))
                Case 1 To 4
                    tabgrb(1).Controls.Add(BCSLbl(lp1))
                Case 5 To 31          ' Axis Name
                    tabgrb(2).Controls.Add(BCSLbl(lp1))
                    ' Axis-area name labels are hidden like their buttons, since their computed
                    ' Left and Top follow the pre-grid positions.
                    BCSLbl(lp1).Visible = False
                Case 32 To 47
                    tabgrb(3).Controls.Add(BCSLbl(lp1))
                Case 48 To 54
                    tabgrb(4).Controls.Add(BCSLbl(lp1))
                Case 55 To 60
                    tabgrb(5).Controls.Add(BCSLbl(lp1))
                Case 61 To 66
                    tabgrb(6).Controls.Add(BCSLbl(lp1))
                Case 67 To 68
                    tabgrb(7).Controls.Add(BCSLbl(lp1))
                Case 69 To 70
                    tabgrb(8).Controls.Add(BCSLbl(lp1))
                Case 71 To 79
                    tabgrb(9).Controls.Add(BCSLbl(lp1))
                Case 80 To 92
                    tabgrb(10).Controls.Add(BCSLbl(lp1))
                Case 93 To 107
                    tabgrb(11).Controls.Add(BCSLbl(lp1))
                Case 117                'Jog & SVstep
                    tabgrb(11).Controls.Add(BCSLbl(lp1))

                Case 108 To 113         'Alarm
                    tabgrb(12).Controls.Add(BCSLbl(lp1))
                Case 114 To 116         'SELFTEST
                    tabgrb(13).Controls.Add(BCSLbl(lp1))
            End Select

        Next lp1


    End Sub

    '---------------------------------------------------------------------------------------
    '   Procedure   : PaternLoad
    '   Description : onFormLoad時のuct作成時に使用するラベル作成
    '                   PTN・速度・ＳＶ値表示ラベル・出力軸
    '   Rev.        : Ver2.0.1.1
    '---------------------------------------------------------------------------------------
    '
    Private Sub PaternLoad()
        ' Run after UctLoad and BtnTxtlbl_Make, because the positions below read uct's bounds and
        ' the axis text labels' grid positions.
        Dim lp1 As Integer
        Dim lp2 As Integer

        PT_Max = New Label()
        With PT_Max
            .Name = "PT_Max"
            .Width = 200
            .Height = 22
            ' PT_Max and PT_Min are aligned 40 pixels left of uct, and PT_Min is placed just above
            ' uct's bottom edge.
            .Left = uct.Left - 40
        End With


        PT_Min = New Label()
        With PT_Min
            .Name = "PT_Min"
            .Width = 200
            .Height = 22
            .Top = uct.Top + uct.Height - 10
            .Left = uct.Left - 40
        End With

        PT_SV = New Label()
        With PT_SV
            .Name = "PT_SV"
            .Width = 79
            .Height = 30
            ' The three row captions sit at Left 20 with Tops 30 apart (315, 345, 375), next to
            ' the three rows of the axis text grid.
            .Top = 315
            .Left = 20
            .Text = My.Resources.PT_0
        End With

        PT_Time = New Label()
        With PT_Time
            .Name = "PT_Time"
            .Width = 79
            .Height = 30
            .Top = 345
            .Left = 20
            .Text = My.Resources.PT_1
        End With

        PT_Wait = New Label()
        With PT_Wait
            .Name = "PT_Waiti"
            .Width = 79
            .Height = 30
            .Top = 375
            .Left = 20
            .Text = My.Resources.PT_2
        End With

        ' Only slots 1 to 9 are filled, so each step number equals its array index.
        ReDim Step_lbl(10)
        For lp1 = 1 To 9
            Step_lbl(lp1) = New Label
            With Step_lbl(lp1)
                .Name = "Step_lbl" & lp1
                .Width = 55
                .Height = 20
                ' lp1*3+2 selects the top label of each grid column: step 1 uses text label 5 and
                ' step 9 uses text label 29. The caption goes 22 pixels above that label and 14
                ' pixels in from its left edge.
                .Top = BCSText(lp1 * 3 + 2).Top - 22
                .Left = BCSText(lp1 * 3 + 2).Left + 14
                .Text = "STEP" & lp1
            End With
            tabgrb(2).Controls.Add(Step_lbl(lp1))
        Next lp1

        ReDim ziku_lbl(5)
        'Ａ軸～Ｆ軸のラベル
        For lp2 = 0 To 5
            ziku_lbl(lp2) = New Label
            With ziku_lbl(lp2)
                .Name = "ziku_lbl" & lp2
                .Width = 50
                .Height = 22
                ' Six axis labels are spread over five equal intervals of uct's height. For a
                ' height of 254, the interval is 50 and the Tops run from uct.Top - 10 to uct.Top
                ' + 240. The "/" division produces a Double, which is converted when it is
                ' assigned to Top.
                .Top = uct.Top + (uct.Height - 4) / 5 * lp2 - 10
                .Left = uct.Left - 54
                .TextAlign = ContentAlignment.MiddleRight
            End With
            tabgrb(2).Controls.Add(ziku_lbl(lp2))
        Next lp2

        tabgrb(2).Controls.Add(PT_SV)
        tabgrb(2).Controls.Add(PT_Time)
        tabgrb(2).Controls.Add(PT_Wait)

    End Sub
    '---------------------------------------------------------------------------------------
    '   Procedure   : UctLoad
    '   Description : uctコントロール定義
    '   Rev.        : 1.7.0.1   UCT開発完了
    '---------------------------------------------------------------------------------------
    Private Sub UctLoad()
        ' Layout is suspended while uct is created and configured, so the form does a single
        ' layout pass when ResumeLayout runs.
        Me.SuspendLayout()

        'コントロール定義
        uct = New uctPTNGuide()
        With uct
            .Name = "uct"
            .TabIndex = 0

            .Font = New System.Drawing.Font("MS UI Gothic", 8)
            ' Right-aligns uct inside group 2 with an 8-pixel right margin, using uct's width
            ' before any change. The Y of 25 keeps it below the group caption.
            .Location = New System.Drawing.Point(tabgrb(2).Width - uct.Width - 3 - 5, 25)
            .BackColor = System.Drawing.SystemColors.ButtonFace
            .pWidth() = 2
            .pSmooth() = Drawing2D.SmoothingMode.AntiAlias
        End With
        tabgrb(2).Controls.Add(uct)
        ' Called after uct has been added to group 2, so uct already has its parent when the
        ' parameters are applied.
        uctParaSet()        'UCT設定パラメータをセットする

        Me.ResumeLayout()
        Me.Refresh()
    End Sub
    Friend Sub UctRemove()
        ' Disposing a WinForms control also removes it from its parent's Controls collection. When
        ' uct was never created, nothing is done.
        If Not IsNothing(uct) Then uct.Dispose()

    End Sub

#End Region

End Class
