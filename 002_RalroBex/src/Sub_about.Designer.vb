<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub_about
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
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.Cmb_CH = New System.Windows.Forms.ComboBox()
        Me.LblUnit = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblVersion
        '
        Me.LblVersion.AutoSize = True
        Me.LblVersion.Location = New System.Drawing.Point(20, 20)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Text = "Version"
        '
        'Cmb_CH
        '
        Me.Cmb_CH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_CH.Location = New System.Drawing.Point(20, 55)
        Me.Cmb_CH.Name = "Cmb_CH"
        Me.Cmb_CH.Size = New System.Drawing.Size(160, 21)
        Me.Cmb_CH.TabIndex = 0
        '
        'LblUnit
        '
        Me.LblUnit.AutoSize = True
        Me.LblUnit.Location = New System.Drawing.Point(20, 90)
        Me.LblUnit.Name = "LblUnit"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(220, 120)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(90, 30)
        Me.OK.TabIndex = 1
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Sub_about
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 165)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.Cmb_CH)
        Me.Controls.Add(Me.LblUnit)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sub_about"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Version information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents Cmb_CH As System.Windows.Forms.ComboBox
    Friend WithEvents LblUnit As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
End Class
