<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubDisp_WaitDisp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubDisp_WaitDisp))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Lbl_Port = New System.Windows.Forms.Label
        Me.Lbl_Speed = New System.Windows.Forms.Label
        Me.Lbl_No = New System.Windows.Forms.Label
        Me.Lbl_Parity = New System.Windows.Forms.Label
        Me.Lbl_Databit = New System.Windows.Forms.Label
        Me.Lbl_Stopbit = New System.Windows.Forms.Label
        Me.Lbl_Protocol = New System.Windows.Forms.Label
        Me.Cmd_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Lbl_Port
        '
        Me.Lbl_Port.BackColor = System.Drawing.Color.White
        Me.Lbl_Port.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Port, "Lbl_Port")
        Me.Lbl_Port.Name = "Lbl_Port"
        '
        'Lbl_Speed
        '
        Me.Lbl_Speed.BackColor = System.Drawing.Color.White
        Me.Lbl_Speed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Speed, "Lbl_Speed")
        Me.Lbl_Speed.Name = "Lbl_Speed"
        '
        'Lbl_No
        '
        Me.Lbl_No.BackColor = System.Drawing.Color.White
        Me.Lbl_No.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_No, "Lbl_No")
        Me.Lbl_No.Name = "Lbl_No"
        '
        'Lbl_Parity
        '
        Me.Lbl_Parity.BackColor = System.Drawing.Color.White
        Me.Lbl_Parity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Parity, "Lbl_Parity")
        Me.Lbl_Parity.Name = "Lbl_Parity"
        '
        'Lbl_Databit
        '
        Me.Lbl_Databit.BackColor = System.Drawing.Color.White
        Me.Lbl_Databit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Databit, "Lbl_Databit")
        Me.Lbl_Databit.Name = "Lbl_Databit"
        '
        'Lbl_Stopbit
        '
        Me.Lbl_Stopbit.BackColor = System.Drawing.Color.White
        Me.Lbl_Stopbit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Stopbit, "Lbl_Stopbit")
        Me.Lbl_Stopbit.Name = "Lbl_Stopbit"
        '
        'Lbl_Protocol
        '
        Me.Lbl_Protocol.BackColor = System.Drawing.Color.White
        Me.Lbl_Protocol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Lbl_Protocol, "Lbl_Protocol")
        Me.Lbl_Protocol.Name = "Lbl_Protocol"
        '
        'Cmd_Cancel
        '
        Me.Cmd_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Cmd_Cancel, "Cmd_Cancel")
        Me.Cmd_Cancel.Name = "Cmd_Cancel"
        Me.Cmd_Cancel.UseVisualStyleBackColor = True
        '
        'SubDisp_WaitDisp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.Cmd_Cancel)
        Me.Controls.Add(Me.Lbl_Protocol)
        Me.Controls.Add(Me.Lbl_Stopbit)
        Me.Controls.Add(Me.Lbl_Databit)
        Me.Controls.Add(Me.Lbl_Parity)
        Me.Controls.Add(Me.Lbl_No)
        Me.Controls.Add(Me.Lbl_Speed)
        Me.Controls.Add(Me.Lbl_Port)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "SubDisp_WaitDisp"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Port As System.Windows.Forms.Label
    Friend WithEvents Lbl_Speed As System.Windows.Forms.Label
    Friend WithEvents Lbl_No As System.Windows.Forms.Label
    Friend WithEvents Lbl_Parity As System.Windows.Forms.Label
    Friend WithEvents Lbl_Databit As System.Windows.Forms.Label
    Friend WithEvents Lbl_Stopbit As System.Windows.Forms.Label
    Friend WithEvents Lbl_Protocol As System.Windows.Forms.Label
    Friend WithEvents Cmd_Cancel As System.Windows.Forms.Button
End Class
