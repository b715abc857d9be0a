<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSubDisp_LoadSave1Unit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formSubDisp_LoadSave1Unit))
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.TRS_cmbName = New System.Windows.Forms.ComboBox()
        Me.lbl1fileName = New System.Windows.Forms.Label()
        Me.lbl1unit = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnEnd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEnd.Location = New System.Drawing.Point(63, 133)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(302, 35)
        Me.btnEnd.TabIndex = 22
        Me.btnEnd.Tag = "3"
        Me.btnEnd.Text = "End"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSave.Location = New System.Drawing.Point(276, 80)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 35)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Tag = "2"
        Me.btnSave.Text = "Save>>"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLoad.Location = New System.Drawing.Point(276, 28)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(89, 35)
        Me.btnLoad.TabIndex = 24
        Me.btnLoad.Tag = "1"
        Me.btnLoad.Text = "<<Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'TRS_cmbName
        '
        Me.TRS_cmbName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TRS_cmbName.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.TRS_cmbName.FormattingEnabled = True
        Me.TRS_cmbName.Location = New System.Drawing.Point(61, 59)
        Me.TRS_cmbName.Name = "TRS_cmbName"
        Me.TRS_cmbName.Size = New System.Drawing.Size(172, 24)
        Me.TRS_cmbName.TabIndex = 21
        '
        'lbl1fileName
        '
        Me.lbl1fileName.AutoSize = True
        Me.lbl1fileName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.lbl1fileName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl1fileName.Location = New System.Drawing.Point(60, 40)
        Me.lbl1fileName.Name = "lbl1fileName"
        Me.lbl1fileName.Size = New System.Drawing.Size(87, 13)
        Me.lbl1fileName.TabIndex = 20
        Me.lbl1fileName.Text = "Channel name"
        Me.lbl1fileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl1unit
        '
        Me.lbl1unit.AutoSize = True
        Me.lbl1unit.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.lbl1unit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl1unit.Location = New System.Drawing.Point(60, 88)
        Me.lbl1unit.Name = "lbl1unit"
        Me.lbl1unit.Size = New System.Drawing.Size(160, 13)
        Me.lbl1unit.TabIndex = 26
        Me.lbl1unit.Text = "All setting value for 1 units"
        Me.lbl1unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'formSubDisp_LoadSave1Unit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(421, 200)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.TRS_cmbName)
        Me.Controls.Add(Me.lbl1fileName)
        Me.Controls.Add(Me.lbl1unit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(437, 238)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(437, 238)
        Me.Name = "formSubDisp_LoadSave1Unit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Load/Save(1 unit)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents TRS_cmbName As System.Windows.Forms.ComboBox
    Friend WithEvents lbl1fileName As System.Windows.Forms.Label
    Friend WithEvents lbl1unit As System.Windows.Forms.Label
End Class
