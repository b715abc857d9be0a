' Builds and drives the main window. The constructor creates the group controls, loads the pattern
' guide, sets the captions from resources and records each control's layout, and only then hooks
' the resize handler. Picking a channel in the combo redraws it through ChannelShow, which chooses
' the copy-based or the live display routines and ends with the read-status label. SaveSizes and
' MainDisp_Resize share one recursive walk, so the recorded tables and the rescaling visit
' controls in the same order. File loads go through an open dialog and redraw the channel only
' when the read succeeds.
Imports System.Data.OleDb
Imports System.Threading


Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    Friend WithEvents uct As New RalroBex.uctPTNGuide

    Public comTimer As New System.Timers.Timer
    Public comTimerFlag As Boolean = False
    Public comCount As Short = 0
    Public spwTimer As New Stopwatch
    Private _pageNumber As Integer = 0
    Private _copyNumber As Integer = 0

#Region "詰めテキスト表示"
#End Region

    ''' <summary>
    ''' Sets the read-status label for channel _nEqNo from its RDFsflg state and enables or disables
    ''' the fourteen group boxes tabgrb(0) to tabgrb(13). Of the four cases, only _BCxFile with
    ''' Connectflg set enables them. A state outside the four cases leaves the label text empty and
    ''' its colour and the boxes unchanged.
    ''' </summary>
    Public Sub readstatusshow(ByVal _nEqNo As Short)
        Me.lblReadStatus.Text = ""
        Select Case Header.RDFsflg(_nEqNo)
            Case RDFs._NoneFile
                Me.lblReadStatus.Text = My.Resources.msg112
                lblReadStatus.BackColor = Color.LightGreen
                For i = 0 To 13
                    tabgrb(i).Enabled = False
                Next
            Case RDFs._ReadFile
                Me.lblReadStatus.Text = My.Resources.msg110
                lblReadStatus.BackColor = Color.White
                For i = 0 To 13
                    tabgrb(i).Enabled = False
                Next
            Case RDFs._BCxFile
                If Header.Connectflg(_nEqNo) Then
                    Me.lblReadStatus.Text = My.Resources.msg111
                    lblReadStatus.BackColor = Color.DeepSkyBlue
                    For i = 0 To 13
                        tabgrb(i).Enabled = True
                    Next
                Else
                    Me.lblReadStatus.Text = My.Resources.msg111
                    lblReadStatus.BackColor = Color.DeepSkyBlue
                    For i = 0 To 13
                        tabgrb(i).Enabled = False
                    Next
                End If
            Case RDFs._CopyData
                ' msg113 is a format string whose placeholder receives the copy source recorded in
                ' Header.CopyFrom for this channel.
                Me.lblReadStatus.Text = String.Format(My.Resources.msg113, Header.CopyFrom(_nEqNo))
                lblReadStatus.BackColor = Color.Yellow
                For i = 0 To 13
                    tabgrb(i).Enabled = False
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Runs from the constructor before SaveSizes, so the 1024 by 768 size set here becomes the
    ''' base that later resizes scale from.
    ''' </summary>
    Private Sub MainDisp_init()
        With Me
            .Text = My.Resources.msg000
            .Size = New System.Drawing.Point(1024, 768)

            BCx_width = .Width
            BCx_height = .Height
        End With
        ' BCx_width and BCx_height end at 1024 by 768, whatever the form's Width and Height read
        ' above.
        BCx_width = 1024
        BCx_height = 768
        'MenuStripクラス
        With MenuStrip1
            .Dock = DockStyle.Top
        End With

        FileToolStripMenuItem.Text = My.Resources.msg002
        AllDataAToolStripMenuItem.Text = My.Resources.msg007
        ExportEToolStripMenuItem.Text = My.Resources.msg008
        PrintToolStripMenuItem.Text = My.Resources.msg009
        ExitToolStripMenuItem.Text = My.Resources.msg010
        AllChannel_ToolStripMenuItem.Text = My.Resources.msg001
        Graph_ToolStripMenuItem.Text = My.Resources.msg011
        SetToolStripMenuItem.Text = My.Resources.msg013
        SensorToolStripMenuItem.Text = My.Resources.msg073
        ChannelToolStripMenuItem.Text = My.Resources.msg100
        CommunicationConditionsTToolStripMenuItem.Text = My.Resources.msg122
        UserUToolStripMenuItem.Text = My.Resources.msg101
        UnittounitSettingValueCopyJToolStripMenuItem.Text = My.Resources.msg102
        SettingValueCopyOnTheScreenCToolStripMenuItem.Text = My.Resources.msg103
        SettingValueSaveLoadFToolStripMenuItem.Text = My.Resources.msg104
        UnitYToolStripMenuItem.Text = My.Resources.msg105
        UnitsAToolStripMenuItem.Text = My.Resources.msg106
        SendingAndReceivingOfTheSettingValueGToolStripMenuItem.Text = My.Resources.msg107
        LoggingLToolStripMenuItem.Text = My.Resources.msg118
        mnu_Start.Text = My.Resources.msg119
        mnu_Stop.Text = My.Resources.msg120

        informToolStripMenuItem.Text = My.Resources.msg016
        HelpToolStripMenuItem.Text = My.Resources.msg017
        VerToolStripMenuItem.Text = My.Resources.msg018
        CommunincationErrorInformationToolStripMenuItem.Text = My.Resources.msg081

        controlgrb.Text = My.Resources.msg060
        comgrb.Text = My.Resources.CommBox000
        cominfo_but.Text = My.Resources.CommBox000


        TabPage1.Text = My.Resources.tabpage00
        TabPage2.Text = My.Resources.tabpage01
        TabPage3.Text = My.Resources.tabpage02
        TabPage4.Text = My.Resources.tabpage03
        TabPage5.Text = My.Resources.tabpage04
        TabPage6.Text = My.Resources.tabpage05

        ToolStripStateCom.Text = ""
        ToolStripStateCom.BackColor = Color.White

        ToolStripStatusLabel2.Text = My.Resources.msg053
        ToolStripStateMsg.Text = ""

        ToolStip_Wei(0) = ToolStripStateCom.Width
        ToolStip_Wei(1) = ToolStripStatusLabel2.Width
        ToolStip_Wei(2) = ToolStripStateMsg.Width

        Me.remotelbl.Text = My.Resources.Selmsg116
        Me.outoffbut.Text = My.Resources.msg074
        Me.timetanilbl.Text = My.Resources.msgtani012
        Me.repeatnolbl.Text = My.Resources.msg079
        With TabControl1
            Tab_Main_Wid = .ItemSize.Width
            Tab_Main_Hei = .ItemSize.Height
        End With
        uploadlbl.Text = My.Resources.msg051 + My.Resources.msg049

        aboutcom_but.Text = My.Resources.SubOpsetF004

        Cmb_CH.Items.Clear()
        ' The loop bound is inclusive, so Connect_Max + 1 names are added. For example,
        ' Connect_Max = 3 gives entries 0 to 3, and combo index i stands for channel i.
        For iLoop As Integer = 0 To Connect_Max
            Cmb_CH.Items.Add(Ch_Name(iLoop))
        Next
        ' The handler is detached while index 0 is selected, so the selection does not run
        ' ChannelShow during construction. It is attached again right after.
        RemoveHandler Cmb_CH.SelectedIndexChanged, AddressOf Cmb_CH_SelectedIndexChanged
        Cmb_CH.SelectedIndex = 0
        AddHandler Cmb_CH.SelectedIndexChanged, AddressOf Cmb_CH_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Order matters. The group controls and the pattern guide must exist and their captions must
    ''' be set before SaveSizes. A control added after the save would shift the positional slots
    ''' that MainDisp_Resize reads back.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Under Mono the tab pages get their designed size only once the tab control has its window;
        ' the group boxes below are sized from them.
        Dim tabWindow As IntPtr = TabControl1.Handle

        CommGroup_Make()

        FileGroup_Make()

        BtnTxtlbl_Make()

        UctLoad()

        PaternLoad()

        MainDisp_init()

        SaveSizes(Me)
        ' junban is reset before MainDisp_Resize is attached. MainDisp_Resize is attached last, so
        ' the Resize raised by the size change during setup never reaches it.
        junban = 0
        AddHandler Me.Resize, AddressOf MainDisp_Resize

    End Sub

    Private Sub FileGroup_Make()
        ' ReDim leaves a single slot for the file-name label. This method styles the label but
        ' does not add it to any container's Controls.
        ReDim Textbox_File(0)
        Textbox_File(0) = New Label()
        ''ファイル名
        With Textbox_File(0)
            .Name = "Textbox_File0"
            .TabIndex = 0
            .Tag = "0"
            .AutoSize = False
            .BackColor = Color.White
            .Font = New System.Drawing.Font("MS UI Gothic", 10)
            .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            .BorderStyle = BorderStyle.FixedSingle
            .Top = 20
            .Left = 15
        End With

    End Sub
    ''' <summary>
    ''' The channel combo: the chosen channel becomes the shown one (ReadNo1) and the one that the
    ''' setting dialogs act on (SetNo).
    ''' </summary>
    Private Sub Cmb_CH_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' SelectedIndex maps straight to a channel number because the combo was filled from
        ' Ch_Name(0) upward.
        ReadNo1 = Cmb_CH.SelectedIndex
        SetNo = ReadNo1
        ChannelShow()
    End Sub

    ''' <summary>
    ''' Shows channel ReadNo1: values, texts, pattern guide, lamps and read state. A copied or
    ''' loaded channel is shown from DataRD_copy by the "1" routines.
    ''' </summary>
    Public Sub ChannelShow()
        ' Either flag alone is enough to route the channel to the routines ending in 1.
        If Copytflg(ReadNo1) Or LoadflgCH(ReadNo1) Then
            ParaChk1(ReadNo1)
            DataShow1(ReadNo1)
            MoziShow1(ReadNo1)
            uctParaSet1()
        Else
            ParaChk(ReadNo1)
            DataShow(ReadNo1)
            MoziShow(ReadNo1)
            uctParaSet()
        End If
        ' Both branches end here, so the tab-group enabling done in readstatusshow always follows
        ' the channel's current file state.
        StatusShow(ReadNo1)
        readstatusshow(ReadNo1)
    End Sub

    ''' <summary>
    ''' Records the window's client size and the bounds and font of each control, one array per
    ''' nesting depth (MainFrm for the window's own controls, MainFrm_HasChi1..5 below them).
    ''' MainDisp_Resize walks the controls in the same order and rescales them from these records.
    ''' </summary>
    Private Sub SaveSizes(ByVal frm As Form)
        Main_WidSave = frm.ClientSize.Width
        Main_HeiSave = frm.ClientSize.Height
        ' New Integer(5) {} gives six counters, one for each depth from 0 to 5, all starting at
        ' zero. They are shared by the whole recursion.
        SizeWalk(frm, 0, New Integer(5) {}, True)
    End Sub

    Private Sub MainDisp_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ' While the window is minimized, controls keep their last scaled bounds.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' The division is floating-point. A saved width of 1000 and a current width of 1500 give
        ' x_scale 1.5, so a control saved at Left 20 and Width 100 becomes Left 30 and Width 150.
        x_scale = Me.ClientSize.Width / Main_WidSave
        y_scale = Me.ClientSize.Height / Main_HeiSave
        ' Layout is suspended so the many SetBounds calls below do not each trigger a layout pass.
        Me.SuspendLayout()
        SizeWalk(Me, 0, New Integer(5) {}, False)
        Me.ResumeLayout()
    End Sub

    Private Sub SizeWalk(ByVal parent As Control, ByVal depth As Integer, ByVal n() As Integer, ByVal save As Boolean)
        ' The array literal is indexed by depth, so depth must stay within 0 to 5. The recursion
        ' guard below keeps it there.
        Dim tbl() As ControlPositionType = {MainFrm, MainFrm_HasChi1, MainFrm_HasChi2, MainFrm_HasChi3, MainFrm_HasChi4, MainFrm_HasChi5}(depth)
        For Each ctl As Control In parent.Controls
            ' n(depth) is the next free slot in this depth's table. Because n is shared, the
            ' children of a second container at the same depth continue where the first
            ' container's children ended. This is why the save and the restore must see the same
            ' controls in the same order.
            With tbl(n(depth))
                If save Then
                    .Left = ctl.Left : .Top = ctl.Top : .Width = ctl.Width : .Height = ctl.Height
                    .Font = ctl.Font : .FontSize = ctl.Font.Size : .FontName = ctl.Font.Name
                Else
                    ' Bounds are scaled from the saved values rather than the current ones, so
                    ' repeated resizes do not accumulate rounding.
                    ctl.SetBounds(CInt(.Left * x_scale), CInt(.Top * y_scale), CInt(.Width * x_scale), CInt(.Height * y_scale))
                    ' The smaller factor keeps text within both directions, with a floor of 6
                    ' points. A 10-point font at x 1.5 and y 0.8 becomes 8 points. At 0.5 both
                    ' ways it stays at 6 rather than 5.
                    ctl.Font = New Font(.Font.FontFamily, Math.Max(6.0F, .FontSize * Math.Min(x_scale, y_scale)), .Font.Style)
                End If
            End With
            n(depth) += 1
            ' The pattern guide rescales its own children (uctPTNGuide_SizeChanged).
            If depth < 5 AndAlso Not TypeOf ctl Is UserControl Then SizeWalk(ctl, depth + 1, n, save)
        Next
    End Sub

    ''' <summary>
    ''' The lamp look of a button: the green and yellow styles light it, the others show it off.
    ''' </summary>
    Public Sub rectanglebut(ByVal but As Button, ByVal style As String)
        ' The match is on a substring, so any style containing "green" lights as ONColor. Green is
        ' tested first, so a style naming both colours takes ONColor.
        If style.Contains("green") Then
            but.BackColor = ONColor
        ElseIf style.Contains("yellow") Then
            but.BackColor = ONColor_yellow
        Else
            but.BackColor = ButtonColor
        End If
    End Sub

    ''' <summary>
    ''' Load of one unit's settings file (formSubDisp_LoadSave1Unit) and of all units' file
    ''' (formSubDisp_LoadSave95Unit): the chosen file goes through ReadFile1 / ReadFile95 into
    ''' DataRD_copy, then the shown channel is drawn again.
    ''' </summary>
    Public Sub fileload1()
        Dim fn As String = fileopen()
        ' An empty name means the dialog was not confirmed. ReadFile1 is then skipped, and the
        ' redraw happens only when the read returns True.
        If fn <> "" AndAlso ReadFile1(fn) Then ChannelShow()
    End Sub

    Public Sub fileload95()
        Dim fn As String = fileopen()
        If fn <> "" AndAlso ReadFile95(fn) Then ChannelShow()
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or an empty string unless the dialog ends with OK. Using disposes
    ''' the dialog on both paths.
    ''' </summary>
    Private Function fileopen() As String
        Using dlg As New OpenFileDialog
            ' The dialog starts in the Setdata folder under the application directory and lists
            ' only .b2td files.
            dlg.InitialDirectory = My.Application.Info.DirectoryPath & "\Setdata\"
            dlg.Filter = "*.b2td(BCxDataFile)|*.b2td"
            If dlg.ShowDialog(Me) = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(BCSBut(117).Top, BCSBut(117).Height, BCSBut(117).Width)
    End Sub
End Class
