<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Subdisp_set
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Subdisp_set))
        Me.txtST = New System.Windows.Forms.TextBox()
        Me.txtPT = New System.Windows.Forms.TextBox()
        Me.txtIndex = New System.Windows.Forms.TextBox()
        Me.txtSetMode = New System.Windows.Forms.TextBox()
        Me.txtnCom = New System.Windows.Forms.TextBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.txtKekka = New System.Windows.Forms.TextBox()
        Me.lblNiten = New System.Windows.Forms.Label()
        Me.txtSec = New System.Windows.Forms.TextBox()
        Me.txtMin = New System.Windows.Forms.TextBox()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdTen = New System.Windows.Forms.Button()
        Me.txtSetDisp = New System.Windows.Forms.TextBox()
        Me.cmd3 = New System.Windows.Forms.Button()
        Me.cmd2 = New System.Windows.Forms.Button()
        Me.lblRange = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmd0 = New System.Windows.Forms.Button()
        Me.cmdSign = New System.Windows.Forms.Button()
        Me.cmdCe = New System.Windows.Forms.Button()
        Me.cmd7 = New System.Windows.Forms.Button()
        Me.cmd8 = New System.Windows.Forms.Button()
        Me.cmd9 = New System.Windows.Forms.Button()
        Me.cmd4 = New System.Windows.Forms.Button()
        Me.cmd5 = New System.Windows.Forms.Button()
        Me.cmd6 = New System.Windows.Forms.Button()
        Me.cmd1 = New System.Windows.Forms.Button()
        Me.cmdtimebut = New System.Windows.Forms.Button()
        Me.tanilbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtST
        '
        Me.txtST.Location = New System.Drawing.Point(35, 356)
        Me.txtST.Name = "txtST"
        Me.txtST.Size = New System.Drawing.Size(33, 20)
        Me.txtST.TabIndex = 97
        Me.txtST.TabStop = False
        Me.txtST.Visible = False
        '
        'txtPT
        '
        Me.txtPT.Location = New System.Drawing.Point(35, 329)
        Me.txtPT.Name = "txtPT"
        Me.txtPT.Size = New System.Drawing.Size(33, 20)
        Me.txtPT.TabIndex = 96
        Me.txtPT.TabStop = False
        Me.txtPT.Visible = False
        '
        'txtIndex
        '
        Me.txtIndex.Location = New System.Drawing.Point(35, 275)
        Me.txtIndex.Name = "txtIndex"
        Me.txtIndex.Size = New System.Drawing.Size(33, 20)
        Me.txtIndex.TabIndex = 94
        Me.txtIndex.TabStop = False
        Me.txtIndex.Visible = False
        '
        'txtSetMode
        '
        Me.txtSetMode.Location = New System.Drawing.Point(35, 226)
        Me.txtSetMode.Name = "txtSetMode"
        Me.txtSetMode.Size = New System.Drawing.Size(33, 20)
        Me.txtSetMode.TabIndex = 93
        Me.txtSetMode.TabStop = False
        Me.txtSetMode.Visible = False
        '
        'txtnCom
        '
        Me.txtnCom.Enabled = False
        Me.txtnCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtnCom.Location = New System.Drawing.Point(35, 178)
        Me.txtnCom.MaxLength = 7
        Me.txtnCom.Name = "txtnCom"
        Me.txtnCom.Size = New System.Drawing.Size(33, 44)
        Me.txtnCom.TabIndex = 92
        Me.txtnCom.TabStop = False
        Me.txtnCom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtnCom.Visible = False
        '
        'txtValue
        '
        Me.txtValue.Enabled = False
        Me.txtValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtValue.Location = New System.Drawing.Point(35, 129)
        Me.txtValue.MaxLength = 7
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(33, 44)
        Me.txtValue.TabIndex = 91
        Me.txtValue.TabStop = False
        Me.txtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtValue.Visible = False
        '
        'txtKekka
        '
        Me.txtKekka.Enabled = False
        Me.txtKekka.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtKekka.Location = New System.Drawing.Point(35, 80)
        Me.txtKekka.MaxLength = 7
        Me.txtKekka.Name = "txtKekka"
        Me.txtKekka.Size = New System.Drawing.Size(33, 44)
        Me.txtKekka.TabIndex = 90
        Me.txtKekka.TabStop = False
        Me.txtKekka.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKekka.Visible = False
        '
        'lblNiten
        '
        Me.lblNiten.Font = New System.Drawing.Font("MS UI Gothic", 26.25!)
        Me.lblNiten.ImageKey = "(none)"
        Me.lblNiten.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNiten.Location = New System.Drawing.Point(181, 79)
        Me.lblNiten.Name = "lblNiten"
        Me.lblNiten.Size = New System.Drawing.Size(19, 42)
        Me.lblNiten.TabIndex = 89
        Me.lblNiten.Text = ":"
        Me.lblNiten.Visible = False
        '
        'txtSec
        '
        Me.txtSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtSec.Location = New System.Drawing.Point(204, 80)
        Me.txtSec.MaxLength = 2
        Me.txtSec.Name = "txtSec"
        Me.txtSec.Size = New System.Drawing.Size(96, 44)
        Me.txtSec.TabIndex = 1
        Me.txtSec.Tag = "15"
        Me.txtSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSec.Visible = False
        '
        'txtMin
        '
        Me.txtMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtMin.Location = New System.Drawing.Point(79, 80)
        Me.txtMin.MaxLength = 2
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(97, 44)
        Me.txtMin.TabIndex = 0
        Me.txtMin.Tag = "14"
        Me.txtMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMin.Visible = False
        '
        'cmdDel
        '
        Me.cmdDel.CausesValidation = False
        Me.cmdDel.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmdDel.ImageKey = "(none)"
        Me.cmdDel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdDel.Location = New System.Drawing.Point(230, 197)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(70, 53)
        Me.cmdDel.TabIndex = 80
        Me.cmdDel.TabStop = False
        Me.cmdDel.Tag = "12"
        Me.cmdDel.Text = "Del"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdTen
        '
        Me.cmdTen.CausesValidation = False
        Me.cmdTen.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmdTen.ImageKey = "(none)"
        Me.cmdTen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdTen.Location = New System.Drawing.Point(179, 308)
        Me.cmdTen.Name = "cmdTen"
        Me.cmdTen.Size = New System.Drawing.Size(45, 53)
        Me.cmdTen.TabIndex = 88
        Me.cmdTen.TabStop = False
        Me.cmdTen.Tag = "10"
        Me.cmdTen.Text = "."
        Me.cmdTen.UseVisualStyleBackColor = True
        '
        'txtSetDisp
        '
        Me.txtSetDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.txtSetDisp.Location = New System.Drawing.Point(79, 80)
        Me.txtSetDisp.MaxLength = 7
        Me.txtSetDisp.Name = "txtSetDisp"
        Me.txtSetDisp.Size = New System.Drawing.Size(221, 44)
        Me.txtSetDisp.TabIndex = 2
        Me.txtSetDisp.Tag = "16"
        Me.txtSetDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmd3
        '
        Me.cmd3.CausesValidation = False
        Me.cmd3.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd3.ImageKey = "(none)"
        Me.cmd3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd3.Location = New System.Drawing.Point(179, 252)
        Me.cmd3.Name = "cmd3"
        Me.cmd3.Size = New System.Drawing.Size(45, 53)
        Me.cmd3.TabIndex = 72
        Me.cmd3.TabStop = False
        Me.cmd3.Tag = "3"
        Me.cmd3.Text = "3"
        Me.cmd3.UseVisualStyleBackColor = True
        '
        'cmd2
        '
        Me.cmd2.CausesValidation = False
        Me.cmd2.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd2.ImageKey = "(none)"
        Me.cmd2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd2.Location = New System.Drawing.Point(128, 252)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.Size = New System.Drawing.Size(45, 53)
        Me.cmd2.TabIndex = 71
        Me.cmd2.TabStop = False
        Me.cmd2.Tag = "2"
        Me.cmd2.Text = "2"
        Me.cmd2.UseVisualStyleBackColor = True
        '
        'lblRange
        '
        Me.lblRange.AutoSize = True
        Me.lblRange.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.lblRange.ImageKey = "(none)"
        Me.lblRange.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRange.Location = New System.Drawing.Point(133, 43)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(108, 19)
        Me.lblRange.TabIndex = 87
        Me.lblRange.Text = "-200～1370"
        '
        'cmdCancel
        '
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ImageKey = "(none)"
        Me.cmdCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCancel.Location = New System.Drawing.Point(189, 402)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 42)
        Me.cmdCancel.TabIndex = 86
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOk.ImageKey = "(none)"
        Me.cmdOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOk.Location = New System.Drawing.Point(64, 402)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(120, 42)
        Me.cmdOk.TabIndex = 85
        Me.cmdOk.TabStop = False
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.lblValue.ImageKey = "(none)"
        Me.lblValue.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblValue.Location = New System.Drawing.Point(162, 8)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(157, 26)
        Me.lblValue.TabIndex = 84
        Me.lblValue.Text = "-1999.9"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.Label1.ImageKey = "(none)"
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 19)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Current set value:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.Label3.ImageKey = "(none)"
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 19)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Setting range:"
        '
        'cmd0
        '
        Me.cmd0.CausesValidation = False
        Me.cmd0.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd0.ImageKey = "(none)"
        Me.cmd0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd0.Location = New System.Drawing.Point(77, 308)
        Me.cmd0.Name = "cmd0"
        Me.cmd0.Size = New System.Drawing.Size(96, 53)
        Me.cmd0.TabIndex = 69
        Me.cmd0.TabStop = False
        Me.cmd0.Tag = "0"
        Me.cmd0.Text = "0"
        Me.cmd0.UseVisualStyleBackColor = True
        '
        'cmdSign
        '
        Me.cmdSign.CausesValidation = False
        Me.cmdSign.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmdSign.ImageKey = "(none)"
        Me.cmdSign.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdSign.Location = New System.Drawing.Point(230, 142)
        Me.cmdSign.Name = "cmdSign"
        Me.cmdSign.Size = New System.Drawing.Size(70, 53)
        Me.cmdSign.TabIndex = 79
        Me.cmdSign.TabStop = False
        Me.cmdSign.Tag = "11"
        Me.cmdSign.Text = "+/-"
        Me.cmdSign.UseVisualStyleBackColor = True
        '
        'cmdCe
        '
        Me.cmdCe.CausesValidation = False
        Me.cmdCe.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmdCe.ImageKey = "(none)"
        Me.cmdCe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCe.Location = New System.Drawing.Point(231, 308)
        Me.cmdCe.Name = "cmdCe"
        Me.cmdCe.Size = New System.Drawing.Size(70, 53)
        Me.cmdCe.TabIndex = 81
        Me.cmdCe.TabStop = False
        Me.cmdCe.Tag = "13"
        Me.cmdCe.Text = "CE"
        Me.cmdCe.UseVisualStyleBackColor = True
        '
        'cmd7
        '
        Me.cmd7.CausesValidation = False
        Me.cmd7.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd7.ImageKey = "(none)"
        Me.cmd7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd7.Location = New System.Drawing.Point(77, 142)
        Me.cmd7.Name = "cmd7"
        Me.cmd7.Size = New System.Drawing.Size(45, 53)
        Me.cmd7.TabIndex = 76
        Me.cmd7.TabStop = False
        Me.cmd7.Tag = "7"
        Me.cmd7.Text = "7"
        Me.cmd7.UseVisualStyleBackColor = True
        '
        'cmd8
        '
        Me.cmd8.CausesValidation = False
        Me.cmd8.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd8.ImageKey = "(none)"
        Me.cmd8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd8.Location = New System.Drawing.Point(128, 142)
        Me.cmd8.Name = "cmd8"
        Me.cmd8.Size = New System.Drawing.Size(45, 53)
        Me.cmd8.TabIndex = 77
        Me.cmd8.TabStop = False
        Me.cmd8.Tag = "8"
        Me.cmd8.Text = "8"
        Me.cmd8.UseVisualStyleBackColor = True
        '
        'cmd9
        '
        Me.cmd9.CausesValidation = False
        Me.cmd9.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd9.ImageKey = "(none)"
        Me.cmd9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd9.Location = New System.Drawing.Point(179, 142)
        Me.cmd9.Name = "cmd9"
        Me.cmd9.Size = New System.Drawing.Size(45, 53)
        Me.cmd9.TabIndex = 78
        Me.cmd9.TabStop = False
        Me.cmd9.Tag = "9"
        Me.cmd9.Text = "9"
        Me.cmd9.UseVisualStyleBackColor = True
        '
        'cmd4
        '
        Me.cmd4.CausesValidation = False
        Me.cmd4.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd4.ImageKey = "(none)"
        Me.cmd4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd4.Location = New System.Drawing.Point(77, 197)
        Me.cmd4.Name = "cmd4"
        Me.cmd4.Size = New System.Drawing.Size(45, 53)
        Me.cmd4.TabIndex = 73
        Me.cmd4.TabStop = False
        Me.cmd4.Tag = "4"
        Me.cmd4.Text = "4"
        Me.cmd4.UseVisualStyleBackColor = True
        '
        'cmd5
        '
        Me.cmd5.CausesValidation = False
        Me.cmd5.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd5.ImageKey = "(none)"
        Me.cmd5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd5.Location = New System.Drawing.Point(128, 197)
        Me.cmd5.Name = "cmd5"
        Me.cmd5.Size = New System.Drawing.Size(45, 53)
        Me.cmd5.TabIndex = 74
        Me.cmd5.TabStop = False
        Me.cmd5.Tag = "5"
        Me.cmd5.Text = "5"
        Me.cmd5.UseVisualStyleBackColor = True
        '
        'cmd6
        '
        Me.cmd6.CausesValidation = False
        Me.cmd6.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd6.ImageKey = "(none)"
        Me.cmd6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd6.Location = New System.Drawing.Point(179, 197)
        Me.cmd6.Name = "cmd6"
        Me.cmd6.Size = New System.Drawing.Size(45, 53)
        Me.cmd6.TabIndex = 75
        Me.cmd6.TabStop = False
        Me.cmd6.Tag = "6"
        Me.cmd6.Text = "6"
        Me.cmd6.UseVisualStyleBackColor = True
        '
        'cmd1
        '
        Me.cmd1.CausesValidation = False
        Me.cmd1.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmd1.ImageKey = "(none)"
        Me.cmd1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmd1.Location = New System.Drawing.Point(77, 252)
        Me.cmd1.Name = "cmd1"
        Me.cmd1.Size = New System.Drawing.Size(45, 53)
        Me.cmd1.TabIndex = 70
        Me.cmd1.TabStop = False
        Me.cmd1.Tag = "1"
        Me.cmd1.Text = "1"
        Me.cmd1.UseVisualStyleBackColor = True
        '
        'cmdtimebut
        '
        Me.cmdtimebut.CausesValidation = False
        Me.cmdtimebut.Font = New System.Drawing.Font("MS UI Gothic", 20.25!)
        Me.cmdtimebut.ImageKey = "(none)"
        Me.cmdtimebut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdtimebut.Location = New System.Drawing.Point(230, 252)
        Me.cmdtimebut.Name = "cmdtimebut"
        Me.cmdtimebut.Size = New System.Drawing.Size(70, 53)
        Me.cmdtimebut.TabIndex = 98
        Me.cmdtimebut.TabStop = False
        Me.cmdtimebut.Tag = "14"
        Me.cmdtimebut.Text = "-"
        Me.cmdtimebut.UseVisualStyleBackColor = True
        '
        'tanilbl
        '
        Me.tanilbl.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.tanilbl.ImageKey = "(none)"
        Me.tanilbl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tanilbl.Location = New System.Drawing.Point(325, 8)
        Me.tanilbl.Name = "tanilbl"
        Me.tanilbl.Size = New System.Drawing.Size(38, 26)
        Me.tanilbl.TabIndex = 99
        '
        'Subdisp_set
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 455)
        Me.Controls.Add(Me.tanilbl)
        Me.Controls.Add(Me.cmdtimebut)
        Me.Controls.Add(Me.txtST)
        Me.Controls.Add(Me.txtPT)
        Me.Controls.Add(Me.txtIndex)
        Me.Controls.Add(Me.txtSetMode)
        Me.Controls.Add(Me.txtnCom)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.txtKekka)
        Me.Controls.Add(Me.lblNiten)
        Me.Controls.Add(Me.txtSec)
        Me.Controls.Add(Me.txtMin)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.cmdTen)
        Me.Controls.Add(Me.txtSetDisp)
        Me.Controls.Add(Me.cmd3)
        Me.Controls.Add(Me.cmd2)
        Me.Controls.Add(Me.lblRange)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmd0)
        Me.Controls.Add(Me.cmdSign)
        Me.Controls.Add(Me.cmdCe)
        Me.Controls.Add(Me.cmd7)
        Me.Controls.Add(Me.cmd8)
        Me.Controls.Add(Me.cmd9)
        Me.Controls.Add(Me.cmd4)
        Me.Controls.Add(Me.cmd5)
        Me.Controls.Add(Me.cmd6)
        Me.Controls.Add(Me.cmd1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(391, 493)
        Me.MinimumSize = New System.Drawing.Size(391, 493)
        Me.Name = "Subdisp_set"
        Me.Text = "設定画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtST As System.Windows.Forms.TextBox
    Friend WithEvents txtPT As System.Windows.Forms.TextBox
    Friend WithEvents txtIndex As System.Windows.Forms.TextBox
    Friend WithEvents txtSetMode As System.Windows.Forms.TextBox
    Friend WithEvents txtnCom As System.Windows.Forms.TextBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents txtKekka As System.Windows.Forms.TextBox
    Friend WithEvents lblNiten As System.Windows.Forms.Label
    Friend WithEvents txtSec As System.Windows.Forms.TextBox
    Friend WithEvents txtMin As System.Windows.Forms.TextBox
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents cmdTen As System.Windows.Forms.Button
    Friend WithEvents txtSetDisp As System.Windows.Forms.TextBox
    Friend WithEvents cmd3 As System.Windows.Forms.Button
    Friend WithEvents cmd2 As System.Windows.Forms.Button
    Friend WithEvents lblRange As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmd0 As System.Windows.Forms.Button
    Friend WithEvents cmdSign As System.Windows.Forms.Button
    Friend WithEvents cmdCe As System.Windows.Forms.Button
    Friend WithEvents cmd7 As System.Windows.Forms.Button
    Friend WithEvents cmd8 As System.Windows.Forms.Button
    Friend WithEvents cmd9 As System.Windows.Forms.Button
    Friend WithEvents cmd4 As System.Windows.Forms.Button
    Friend WithEvents cmd5 As System.Windows.Forms.Button
    Friend WithEvents cmd6 As System.Windows.Forms.Button
    Friend WithEvents cmd1 As System.Windows.Forms.Button
    Friend WithEvents cmdtimebut As System.Windows.Forms.Button
    Friend WithEvents tanilbl As System.Windows.Forms.Label
End Class
