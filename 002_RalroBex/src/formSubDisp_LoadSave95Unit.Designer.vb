<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSubDisp_LoadSave95Unit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formSubDisp_LoadSave95Unit))
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.lbl1unit = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnEnd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEnd.Location = New System.Drawing.Point(61, 135)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(302, 35)
        Me.btnEnd.TabIndex = 29
        Me.btnEnd.Tag = "3"
        Me.btnEnd.Text = "End"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSave.Location = New System.Drawing.Point(274, 82)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 35)
        Me.btnSave.TabIndex = 30
        Me.btnSave.Tag = "2"
        Me.btnSave.Text = "Save>>"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLoad.Location = New System.Drawing.Point(274, 30)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(89, 35)
        Me.btnLoad.TabIndex = 31
        Me.btnLoad.Tag = "1"
        Me.btnLoad.Text = "<<Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'lbl1unit
        '
        Me.lbl1unit.AutoSize = True
        Me.lbl1unit.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.lbl1unit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl1unit.Location = New System.Drawing.Point(65, 68)
        Me.lbl1unit.Name = "lbl1unit"
        Me.lbl1unit.Size = New System.Drawing.Size(167, 13)
        Me.lbl1unit.TabIndex = 32
        Me.lbl1unit.Text = "All setting value for 95 units"
        Me.lbl1unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'formSubDisp_LoadSave95Unit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(421, 200)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.lbl1unit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(437, 238)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(437, 238)
        Me.Name = "formSubDisp_LoadSave95Unit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Load/Save(95 unit)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents lbl1unit As System.Windows.Forms.Label
End Class
