<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSubDisp_TRS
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formSubDisp_TRS))
        Me.btnEND = New System.Windows.Forms.Button()
        Me.btnSTOP = New System.Windows.Forms.Button()
        Me.TRS_cmbName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.btnReci = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnEND
        '
        Me.btnEND.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnEND.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEND.Location = New System.Drawing.Point(373, 49)
        Me.btnEND.Name = "btnEND"
        Me.btnEND.Size = New System.Drawing.Size(76, 30)
        Me.btnEND.TabIndex = 15
        Me.btnEND.Tag = "4"
        Me.btnEND.Text = "Cancel"
        Me.btnEND.UseVisualStyleBackColor = True
        '
        'btnSTOP
        '
        Me.btnSTOP.Enabled = False
        Me.btnSTOP.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnSTOP.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSTOP.Location = New System.Drawing.Point(292, 49)
        Me.btnSTOP.Name = "btnSTOP"
        Me.btnSTOP.Size = New System.Drawing.Size(76, 30)
        Me.btnSTOP.TabIndex = 16
        Me.btnSTOP.Tag = "3"
        Me.btnSTOP.Text = "Stop"
        Me.btnSTOP.UseVisualStyleBackColor = True
        '
        'TRS_cmbName
        '
        Me.TRS_cmbName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TRS_cmbName.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.TRS_cmbName.FormattingEnabled = True
        Me.TRS_cmbName.Location = New System.Drawing.Point(131, 13)
        Me.TRS_cmbName.Name = "TRS_cmbName"
        Me.TRS_cmbName.Size = New System.Drawing.Size(317, 24)
        Me.TRS_cmbName.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(27, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Channel name"
        '
        'btnReci
        '
        Me.btnReci.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnReci.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReci.Location = New System.Drawing.Point(211, 49)
        Me.btnReci.Name = "btnReci"
        Me.btnReci.Size = New System.Drawing.Size(76, 30)
        Me.btnReci.TabIndex = 17
        Me.btnReci.Tag = "2"
        Me.btnReci.Text = "Upload"
        Me.btnReci.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnSend.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSend.Location = New System.Drawing.Point(130, 49)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(76, 30)
        Me.btnSend.TabIndex = 18
        Me.btnSend.Tag = "1"
        Me.btnSend.Text = "Download"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'formSubDisp_TRS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(476, 91)
        Me.Controls.Add(Me.btnEND)
        Me.Controls.Add(Me.btnSTOP)
        Me.Controls.Add(Me.TRS_cmbName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnReci)
        Me.Controls.Add(Me.btnSend)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(492, 129)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(492, 129)
        Me.Name = "formSubDisp_TRS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sending and receiving of the setting value"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEND As System.Windows.Forms.Button
    Friend WithEvents btnSTOP As System.Windows.Forms.Button
    Friend WithEvents TRS_cmbName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents tmRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnReci As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
End Class
