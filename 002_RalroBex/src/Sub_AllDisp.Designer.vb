<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub_AllDisp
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
        Me.DG_1 = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMV1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMV2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStep = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAlarm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DG_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG_1
        '
        Me.DG_1.AllowUserToAddRows = False
        Me.DG_1.AllowUserToDeleteRows = False
        Me.DG_1.AllowUserToResizeRows = False
        Me.DG_1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_1.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DG_1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colPV, Me.colSV, Me.colMV1, Me.colMV2, Me.colStep, Me.colRun, Me.colAlarm})
        Me.DG_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG_1.MultiSelect = False
        Me.DG_1.Name = "DG_1"
        Me.DG_1.ReadOnly = True
        Me.DG_1.RowHeadersVisible = False
        Me.DG_1.TabIndex = 0
        '
        'colName
        '
        Me.colName.HeaderText = "Channel name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPV
        '
        Me.colPV.HeaderText = "PV"
        Me.colPV.Name = "colPV"
        Me.colPV.ReadOnly = True
        Me.colPV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSV
        '
        Me.colSV.HeaderText = "SV"
        Me.colSV.Name = "colSV"
        Me.colSV.ReadOnly = True
        Me.colSV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMV1
        '
        Me.colMV1.HeaderText = "MV1"
        Me.colMV1.Name = "colMV1"
        Me.colMV1.ReadOnly = True
        Me.colMV1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMV2
        '
        Me.colMV2.HeaderText = "MV2"
        Me.colMV2.Name = "colMV2"
        Me.colMV2.ReadOnly = True
        Me.colMV2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStep
        '
        Me.colStep.HeaderText = "STEP"
        Me.colStep.Name = "colStep"
        Me.colStep.ReadOnly = True
        Me.colStep.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colRun
        '
        Me.colRun.HeaderText = "RUN/STOP"
        Me.colRun.Name = "colRun"
        Me.colRun.ReadOnly = True
        Me.colRun.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAlarm
        '
        Me.colAlarm.HeaderText = "Alarm"
        Me.colAlarm.Name = "colAlarm"
        Me.colAlarm.ReadOnly = True
        Me.colAlarm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Sub_AllDisp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.DG_1)
        Me.Name = "Sub_AllDisp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "All channels"
        CType(Me.DG_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG_1 As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMV1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMV2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStep As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRun As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAlarm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
