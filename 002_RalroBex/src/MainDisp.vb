' Holds the Windows Forms designer half of the main window form: the menu items, group box,
' button, labels, tooltip and panel it uses, and public arrays that hold groups of labels, buttons
' and group boxes. Its Dispose override releases the designer's component container and then hands
' off to the base form.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, and is skipped when it was
            ' never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChannelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents comgrb As System.Windows.Forms.GroupBox
    Friend WithEvents aboutcom_but As System.Windows.Forms.Button
    Friend WithEvents UserUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnittounitSettingValueCopyJToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingValueCopyOnTheScreenCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingValueSaveLoadFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitsAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendingAndReceivingOfTheSettingValueGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblReadStatus As System.Windows.Forms.Label
    Friend WithEvents LoggingLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Start As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Stop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommunicationConditionsTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Without WithEvents, Handles clauses cannot attach to this label's or the panel's events.
    ''' </summary>
    Friend lblWait As System.Windows.Forms.Label
    Friend pnlIddle As System.Windows.Forms.Panel

    ''' <summary>
    ''' These arrays have no size and stay Nothing until assigned, so indexing them earlier throws.
    ''' </summary>
    Public Textbox_File() As Label
    Public BCSBut() As Button
    Public BCSText() As Label
    Public BCSLbl() As Label
    Public tabgrb() As GroupBox
    ''' <summary>
    ''' These are five separate Label fields.
    ''' </summary>
    Public PT_Max, PT_Min, PT_SV, PT_Time, PT_Wait As Label
    Public Step_lbl() As Label
    Public ziku_lbl() As Label
    Public Label_Comm() As Label
    Private prtGamen As Image
    Private Const MAX_PAGE_COUNT As Integer = 1
End Class
