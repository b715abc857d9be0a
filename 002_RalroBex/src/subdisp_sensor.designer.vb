<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Subdisp_sensor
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Subdisp_sensor))
		Me.inputgrb = New System.Windows.Forms.GroupBox()
		Me.inputtypegrb = New System.Windows.Forms.GroupBox()
		Me.pointcbx = New System.Windows.Forms.ComboBox()
		Me.pointlbl = New System.Windows.Forms.Label()
		Me.inputtypelbl = New System.Windows.Forms.Label()
		Me.inputtypecbx = New System.Windows.Forms.ComboBox()
		Me.aftergrb = New System.Windows.Forms.GroupBox()
		Me.ten2txb2 = New System.Windows.Forms.TextBox()
		Me.ten1txb2 = New System.Windows.Forms.TextBox()
		Me.ten2lbl2 = New System.Windows.Forms.Label()
		Me.ten1lbl2 = New System.Windows.Forms.Label()
		Me.beforegrb = New System.Windows.Forms.GroupBox()
		Me.ten2txb = New System.Windows.Forms.TextBox()
		Me.ten1txb = New System.Windows.Forms.TextBox()
		Me.ten2lbl = New System.Windows.Forms.Label()
		Me.ten1lbl = New System.Windows.Forms.Label()
		Me.outputgrb = New System.Windows.Forms.GroupBox()
		Me.sensorhoseitxb = New System.Windows.Forms.Label()
		Me.sensorhosei = New System.Windows.Forms.Label()
		Me.sensorkeisuutxb = New System.Windows.Forms.Label()
		Me.sensorkeisuu = New System.Windows.Forms.Label()
		Me.outputbut = New System.Windows.Forms.Button()
		Me.cancelbut = New System.Windows.Forms.Button()
		Me.clearbut = New System.Windows.Forms.Button()
		Me.inputgrb.SuspendLayout
		Me.inputtypegrb.SuspendLayout
		Me.aftergrb.SuspendLayout
		Me.beforegrb.SuspendLayout
		Me.outputgrb.SuspendLayout
		Me.SuspendLayout
		'
		'inputgrb
		'
		Me.inputgrb.Controls.Add(Me.inputtypegrb)
		Me.inputgrb.Controls.Add(Me.aftergrb)
		Me.inputgrb.Controls.Add(Me.beforegrb)
		Me.inputgrb.Location = New System.Drawing.Point(18, 16)
		Me.inputgrb.Margin = New System.Windows.Forms.Padding(4)
		Me.inputgrb.Name = "inputgrb"
		Me.inputgrb.Padding = New System.Windows.Forms.Padding(4)
		Me.inputgrb.Size = New System.Drawing.Size(563, 331)
		Me.inputgrb.TabIndex = 10
		Me.inputgrb.TabStop = false
		Me.inputgrb.Text = "Input value"
		'
		'inputtypegrb
		'
		Me.inputtypegrb.Controls.Add(Me.pointcbx)
		Me.inputtypegrb.Controls.Add(Me.pointlbl)
		Me.inputtypegrb.Controls.Add(Me.inputtypelbl)
		Me.inputtypegrb.Controls.Add(Me.inputtypecbx)
		Me.inputtypegrb.Location = New System.Drawing.Point(30, 23)
		Me.inputtypegrb.Margin = New System.Windows.Forms.Padding(4)
		Me.inputtypegrb.Name = "inputtypegrb"
		Me.inputtypegrb.Padding = New System.Windows.Forms.Padding(4)
		Me.inputtypegrb.Size = New System.Drawing.Size(507, 105)
		Me.inputtypegrb.TabIndex = 12
		Me.inputtypegrb.TabStop = false
		Me.inputtypegrb.Text = "Input type"
		'
		'pointcbx
		'
		Me.pointcbx.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.pointcbx.FormattingEnabled = true
		Me.pointcbx.Items.AddRange(New Object() {"0", "1", "2", "3"})
		Me.pointcbx.Location = New System.Drawing.Point(165, 63)
		Me.pointcbx.Margin = New System.Windows.Forms.Padding(4)
		Me.pointcbx.Name = "pointcbx"
		Me.pointcbx.Size = New System.Drawing.Size(98, 24)
		Me.pointcbx.TabIndex = 1
		'
		'pointlbl
		'
		Me.pointlbl.AutoSize = true
		Me.pointlbl.Location = New System.Drawing.Point(8, 70)
		Me.pointlbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.pointlbl.Name = "pointlbl"
		Me.pointlbl.Size = New System.Drawing.Size(138, 16)
		Me.pointlbl.TabIndex = 16
		Me.pointlbl.Text = "Decimal point place"
		'
		'inputtypelbl
		'
		Me.inputtypelbl.AutoSize = true
		Me.inputtypelbl.Location = New System.Drawing.Point(8, 33)
		Me.inputtypelbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.inputtypelbl.Name = "inputtypelbl"
		Me.inputtypelbl.Size = New System.Drawing.Size(77, 16)
		Me.inputtypelbl.TabIndex = 15
		Me.inputtypelbl.Text = "Input type"
		'
		'inputtypecbx
		'
		Me.inputtypecbx.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.inputtypecbx.FormattingEnabled = true
		Me.inputtypecbx.Location = New System.Drawing.Point(165, 26)
		Me.inputtypecbx.Margin = New System.Windows.Forms.Padding(4)
		Me.inputtypecbx.Name = "inputtypecbx"
		Me.inputtypecbx.Size = New System.Drawing.Size(319, 24)
		Me.inputtypecbx.TabIndex = 0
		'
		'aftergrb
		'
		Me.aftergrb.Controls.Add(Me.ten2txb2)
		Me.aftergrb.Controls.Add(Me.ten1txb2)
		Me.aftergrb.Controls.Add(Me.ten2lbl2)
		Me.aftergrb.Controls.Add(Me.ten1lbl2)
		Me.aftergrb.Location = New System.Drawing.Point(30, 238)
		Me.aftergrb.Margin = New System.Windows.Forms.Padding(4)
		Me.aftergrb.Name = "aftergrb"
		Me.aftergrb.Padding = New System.Windows.Forms.Padding(4)
		Me.aftergrb.Size = New System.Drawing.Size(507, 70)
		Me.aftergrb.TabIndex = 14
		Me.aftergrb.TabStop = false
		Me.aftergrb.Text = "Change after"
		'
		'ten2txb2
		'
		Me.ten2txb2.Font = New System.Drawing.Font("MS UI Gothic", 15.75!)
		Me.ten2txb2.Location = New System.Drawing.Point(386, 26)
		Me.ten2txb2.Margin = New System.Windows.Forms.Padding(4)
		Me.ten2txb2.MaxLength = 7
		Me.ten2txb2.Name = "ten2txb2"
		Me.ten2txb2.Size = New System.Drawing.Size(98, 28)
		Me.ten2txb2.TabIndex = 5
		Me.ten2txb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ten1txb2
		'
		Me.ten1txb2.Font = New System.Drawing.Font("MS UI Gothic", 15.75!)
		Me.ten1txb2.Location = New System.Drawing.Point(165, 24)
		Me.ten1txb2.Margin = New System.Windows.Forms.Padding(4)
		Me.ten1txb2.MaxLength = 7
		Me.ten1txb2.Name = "ten1txb2"
		Me.ten1txb2.Size = New System.Drawing.Size(98, 28)
		Me.ten1txb2.TabIndex = 4
		Me.ten1txb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ten2lbl2
		'
		Me.ten2lbl2.AutoSize = true
		Me.ten2lbl2.Location = New System.Drawing.Point(302, 33)
		Me.ten2lbl2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.ten2lbl2.Name = "ten2lbl2"
		Me.ten2lbl2.Size = New System.Drawing.Size(46, 16)
		Me.ten2lbl2.TabIndex = 20
		Me.ten2lbl2.Text = "Ten 2"
		'
		'ten1lbl2
		'
		Me.ten1lbl2.AutoSize = true
		Me.ten1lbl2.Location = New System.Drawing.Point(66, 33)
		Me.ten1lbl2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.ten1lbl2.Name = "ten1lbl2"
		Me.ten1lbl2.Size = New System.Drawing.Size(46, 16)
		Me.ten1lbl2.TabIndex = 19
		Me.ten1lbl2.Text = "Ten 1"
		'
		'beforegrb
		'
		Me.beforegrb.Controls.Add(Me.ten2txb)
		Me.beforegrb.Controls.Add(Me.ten1txb)
		Me.beforegrb.Controls.Add(Me.ten2lbl)
		Me.beforegrb.Controls.Add(Me.ten1lbl)
		Me.beforegrb.Location = New System.Drawing.Point(30, 147)
		Me.beforegrb.Margin = New System.Windows.Forms.Padding(4)
		Me.beforegrb.Name = "beforegrb"
		Me.beforegrb.Padding = New System.Windows.Forms.Padding(4)
		Me.beforegrb.Size = New System.Drawing.Size(507, 70)
		Me.beforegrb.TabIndex = 13
		Me.beforegrb.TabStop = false
		Me.beforegrb.Text = "Change before"
		'
		'ten2txb
		'
		Me.ten2txb.Font = New System.Drawing.Font("MS UI Gothic", 15.75!)
		Me.ten2txb.Location = New System.Drawing.Point(386, 24)
		Me.ten2txb.Margin = New System.Windows.Forms.Padding(4)
		Me.ten2txb.MaxLength = 7
		Me.ten2txb.Name = "ten2txb"
		Me.ten2txb.Size = New System.Drawing.Size(98, 28)
		Me.ten2txb.TabIndex = 3
		Me.ten2txb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ten1txb
		'
		Me.ten1txb.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.ten1txb.Location = New System.Drawing.Point(165, 24)
		Me.ten1txb.Margin = New System.Windows.Forms.Padding(4)
		Me.ten1txb.MaxLength = 7
		Me.ten1txb.Name = "ten1txb"
		Me.ten1txb.Size = New System.Drawing.Size(98, 28)
		Me.ten1txb.TabIndex = 2
		Me.ten1txb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ten2lbl
		'
		Me.ten2lbl.AutoSize = true
		Me.ten2lbl.Location = New System.Drawing.Point(302, 31)
		Me.ten2lbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.ten2lbl.Name = "ten2lbl"
		Me.ten2lbl.Size = New System.Drawing.Size(46, 16)
		Me.ten2lbl.TabIndex = 18
		Me.ten2lbl.Text = "Ten 2"
		'
		'ten1lbl
		'
		Me.ten1lbl.AutoSize = true
		Me.ten1lbl.Location = New System.Drawing.Point(66, 31)
		Me.ten1lbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.ten1lbl.Name = "ten1lbl"
		Me.ten1lbl.Size = New System.Drawing.Size(46, 16)
		Me.ten1lbl.TabIndex = 17
		Me.ten1lbl.Text = "Ten 1"
		'
		'outputgrb
		'
		Me.outputgrb.Controls.Add(Me.sensorhoseitxb)
		Me.outputgrb.Controls.Add(Me.sensorhosei)
		Me.outputgrb.Controls.Add(Me.sensorkeisuutxb)
		Me.outputgrb.Controls.Add(Me.sensorkeisuu)
		Me.outputgrb.Location = New System.Drawing.Point(18, 394)
		Me.outputgrb.Margin = New System.Windows.Forms.Padding(4)
		Me.outputgrb.Name = "outputgrb"
		Me.outputgrb.Padding = New System.Windows.Forms.Padding(4)
		Me.outputgrb.Size = New System.Drawing.Size(566, 121)
		Me.outputgrb.TabIndex = 11
		Me.outputgrb.TabStop = false
		Me.outputgrb.Text = "Output value"
		'
		'sensorhoseitxb
		'
		Me.sensorhoseitxb.BackColor = System.Drawing.Color.White
		Me.sensorhoseitxb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.sensorhoseitxb.Font = New System.Drawing.Font("MS UI Gothic", 15.75!)
		Me.sensorhoseitxb.Location = New System.Drawing.Point(336, 32)
		Me.sensorhoseitxb.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.sensorhoseitxb.Name = "sensorhoseitxb"
		Me.sensorhoseitxb.Size = New System.Drawing.Size(99, 31)
		Me.sensorhoseitxb.TabIndex = 7
		Me.sensorhoseitxb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'sensorhosei
		'
		Me.sensorhosei.AutoSize = true
		Me.sensorhosei.Location = New System.Drawing.Point(38, 43)
		Me.sensorhosei.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.sensorhosei.Name = "sensorhosei"
		Me.sensorhosei.Size = New System.Drawing.Size(134, 16)
		Me.sensorhosei.TabIndex = 22
		Me.sensorhosei.Text = "Sensor correction "
		'
		'sensorkeisuutxb
		'
		Me.sensorkeisuutxb.BackColor = System.Drawing.Color.White
		Me.sensorkeisuutxb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.sensorkeisuutxb.Font = New System.Drawing.Font("MS UI Gothic", 15.75!)
		Me.sensorkeisuutxb.Location = New System.Drawing.Point(335, 76)
		Me.sensorkeisuutxb.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.sensorkeisuutxb.Name = "sensorkeisuutxb"
		Me.sensorkeisuutxb.Size = New System.Drawing.Size(99, 31)
		Me.sensorkeisuutxb.TabIndex = 8
		Me.sensorkeisuutxb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'sensorkeisuu
		'
		Me.sensorkeisuu.AutoSize = true
		Me.sensorkeisuu.Location = New System.Drawing.Point(37, 87)
		Me.sensorkeisuu.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.sensorkeisuu.Name = "sensorkeisuu"
		Me.sensorkeisuu.Size = New System.Drawing.Size(204, 16)
		Me.sensorkeisuu.TabIndex = 21
		Me.sensorkeisuu.Text = "Sensor correction coefficient"
		'
		'outputbut
		'
		Me.outputbut.Location = New System.Drawing.Point(212, 360)
		Me.outputbut.Margin = New System.Windows.Forms.Padding(4)
		Me.outputbut.Name = "outputbut"
		Me.outputbut.Size = New System.Drawing.Size(99, 31)
		Me.outputbut.TabIndex = 6
		Me.outputbut.Text = "Output"
		Me.outputbut.UseVisualStyleBackColor = true
		'
		'cancelbut
		'
		Me.cancelbut.Location = New System.Drawing.Point(213, 532)
		Me.cancelbut.Margin = New System.Windows.Forms.Padding(4)
		Me.cancelbut.Name = "cancelbut"
		Me.cancelbut.Size = New System.Drawing.Size(99, 31)
		Me.cancelbut.TabIndex = 9
		Me.cancelbut.Text = "Cancel"
		Me.cancelbut.UseVisualStyleBackColor = true
		'
		'clearbut
		'
		Me.clearbut.Location = New System.Drawing.Point(354, 532)
		Me.clearbut.Margin = New System.Windows.Forms.Padding(4)
		Me.clearbut.Name = "clearbut"
		Me.clearbut.Size = New System.Drawing.Size(99, 31)
		Me.clearbut.TabIndex = 10
		Me.clearbut.Text = "Data clear"
		Me.clearbut.UseVisualStyleBackColor = true
		'
		'Subdisp_sensor
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9!, 16!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(606, 573)
		Me.Controls.Add(Me.clearbut)
		Me.Controls.Add(Me.cancelbut)
		Me.Controls.Add(Me.outputbut)
		Me.Controls.Add(Me.outputgrb)
		Me.Controls.Add(Me.inputgrb)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = false
		Me.MaximumSize = New System.Drawing.Size(622, 611)
		Me.MinimumSize = New System.Drawing.Size(622, 611)
		Me.Name = "Subdisp_sensor"
		Me.Text = "Subdisp_sensor"
		Me.inputgrb.ResumeLayout(false)
		Me.inputtypegrb.ResumeLayout(false)
		Me.inputtypegrb.PerformLayout
		Me.aftergrb.ResumeLayout(false)
		Me.aftergrb.PerformLayout
		Me.beforegrb.ResumeLayout(false)
		Me.beforegrb.PerformLayout
		Me.outputgrb.ResumeLayout(false)
		Me.outputgrb.PerformLayout
		Me.ResumeLayout(false)

End Sub
    Friend WithEvents inputgrb As System.Windows.Forms.GroupBox
    Friend WithEvents outputgrb As System.Windows.Forms.GroupBox
    Friend WithEvents outputbut As System.Windows.Forms.Button
    Friend WithEvents cancelbut As System.Windows.Forms.Button
    Friend WithEvents aftergrb As System.Windows.Forms.GroupBox
    Friend WithEvents ten2txb2 As System.Windows.Forms.TextBox
    Friend WithEvents ten1txb2 As System.Windows.Forms.TextBox
    Friend WithEvents ten2lbl2 As System.Windows.Forms.Label
    Friend WithEvents ten1lbl2 As System.Windows.Forms.Label
    Friend WithEvents beforegrb As System.Windows.Forms.GroupBox
    Friend WithEvents ten2txb As System.Windows.Forms.TextBox
    Friend WithEvents ten1txb As System.Windows.Forms.TextBox
    Friend WithEvents ten2lbl As System.Windows.Forms.Label
    Friend WithEvents ten1lbl As System.Windows.Forms.Label
    Friend WithEvents sensorhoseitxb As Windows.Forms.Label
    Friend WithEvents sensorhosei As Windows.Forms.Label
    Friend WithEvents sensorkeisuutxb As Windows.Forms.Label
    Friend WithEvents sensorkeisuu As Windows.Forms.Label
    Friend WithEvents inputtypegrb As Windows.Forms.GroupBox
    Friend WithEvents inputtypecbx As Windows.Forms.ComboBox
    Friend WithEvents pointcbx As Windows.Forms.ComboBox
    Friend WithEvents pointlbl As Windows.Forms.Label
    Friend WithEvents inputtypelbl As Windows.Forms.Label
    Friend WithEvents clearbut As Windows.Forms.Button
End Class
