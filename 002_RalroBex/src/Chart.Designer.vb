<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Chart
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
        Me.components = New System.ComponentModel.Container()
        Me.Graph1 = New ShinkoTechChart.Graph()
        Me.ChkCH = New System.Windows.Forms.CheckedListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblLow = New System.Windows.Forms.Label()
        Me.NumLow = New System.Windows.Forms.NumericUpDown()
        Me.LblHigh = New System.Windows.Forms.Label()
        Me.NumHigh = New System.Windows.Forms.NumericUpDown()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.NumLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Graph1
        '
        Me.Graph1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph1.Name = "Graph1"
        Me.Graph1.TabIndex = 0
        '
        'ChkCH
        '
        Me.ChkCH.CheckOnClick = True
        Me.ChkCH.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkCH.Name = "ChkCH"
        Me.ChkCH.Size = New System.Drawing.Size(140, 500)
        Me.ChkCH.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LblLow)
        Me.Panel1.Controls.Add(Me.NumLow)
        Me.Panel1.Controls.Add(Me.LblHigh)
        Me.Panel1.Controls.Add(Me.NumHigh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 32)
        Me.Panel1.TabIndex = 2
        '
        'LblLow
        '
        Me.LblLow.AutoSize = True
        Me.LblLow.Location = New System.Drawing.Point(8, 9)
        Me.LblLow.Name = "LblLow"
        Me.LblLow.Text = "Scale low"
        '
        'NumLow
        '
        Me.NumLow.DecimalPlaces = 1
        Me.NumLow.Location = New System.Drawing.Point(80, 6)
        Me.NumLow.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumLow.Minimum = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.NumLow.Name = "NumLow"
        Me.NumLow.Size = New System.Drawing.Size(90, 20)
        Me.NumLow.TabIndex = 0
        '
        'LblHigh
        '
        Me.LblHigh.AutoSize = True
        Me.LblHigh.Location = New System.Drawing.Point(190, 9)
        Me.LblHigh.Name = "LblHigh"
        Me.LblHigh.Text = "Scale high"
        '
        'NumHigh
        '
        Me.NumHigh.DecimalPlaces = 1
        Me.NumHigh.Location = New System.Drawing.Point(265, 6)
        Me.NumHigh.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumHigh.Minimum = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.NumHigh.Name = "NumHigh"
        Me.NumHigh.Size = New System.Drawing.Size(90, 20)
        Me.NumHigh.TabIndex = 1
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Chart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 532)
        Me.Controls.Add(Me.Graph1)
        Me.Controls.Add(Me.ChkCH)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Chart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Chart"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumHigh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Graph1 As ShinkoTechChart.Graph
    Friend WithEvents ChkCH As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblLow As System.Windows.Forms.Label
    Friend WithEvents NumLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblHigh As System.Windows.Forms.Label
    Friend WithEvents NumHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
