''' <summary>
''' Provides a dialog for copying data from one connected channel to another. On load, it fills both
''' combo boxes with the names of connected channels only. Every selection change maps the chosen
''' names back to the source index (Header._nSourceEqNo) and the target index (Header.nTargetEqNo).
''' Start checks the target's connection and status, then writes either straight away or by first
''' going online, using module-level flags shared with the communication loop. Stop and closing the
''' form both raise the cancel bit in RunStat.
''' </summary>
Public Class formSubDisp_Copy
    '*日本語対応
    '共通
    Private Sub formSubDisp_Copy_init()

        Me.Text = My.Resources.SubDisp_Copy_000_formSubDisp_Copy
        GroupBox1.Text = My.Resources.SubDisp_Copy_003_groupBox1
        GroupBox2.Text = My.Resources.SubDisp_Copy_004_groupBox2
        btnStart.Text = My.Resources.SubDisp_Copy_001_btnStart
        btnStop.Text = My.Resources.SubDisp_Copy_002_btnStop

        ' Places the form relative to the main window's bottom-right corner; for example, MainDisp
        ' at (100,50) and 1200x800 puts it at (750,620).
        Me.Location = New System.Drawing.Point(MainDisp.Location.X + MainDisp.Width - 550, MainDisp.Location.Y + MainDisp.Height - 230)

        '------------------------------------------------------------------------------------------
        '接続してるチャンネルのみ表示　  		'----- '08.11.07 -----
        cmbOgirin.Items.Clear()
        cmbEnd.Items.Clear()
        Dim i As Integer
        ' Both lists are filled in the same order, so a given name sits at the same position in
        ' each, but that position is not the channel index when some channels are disconnected.
        For i = 0 To Header.Connect_Max
            If Header.Connectflg(i) = True Then
                cmbOgirin.Items.Add(Header.Ch_Name(i))
                cmbEnd.Items.Add(Header.Ch_Name(i))
            End If
        Next i

        ' Setting index 0 on both boxes selects the same name, so the handlers leave Start
        ' disabled until different channels are chosen.
        cmbEnd.SelectedIndex = 0
        cmbOgirin.SelectedIndex = 0

        btnStart.Enabled = False
        btnStop.Enabled = False

        'version21 23.10.31
        RemoveHandler cmbOgirin.SelectedIndexChanged, AddressOf cmbOgirin_SelectedIndexChanged
        ' Removing the handler before adding it leaves each combo box with one subscription even
        ' if init runs again, so the shared core does not run twice per change.
        AddHandler cmbOgirin.SelectedIndexChanged, AddressOf cmbOgirin_SelectedIndexChanged

        RemoveHandler cmbEnd.SelectedIndexChanged, AddressOf cmbEnd_SelectedIndexChanged
        AddHandler cmbEnd.SelectedIndexChanged, AddressOf cmbEnd_SelectedIndexChanged

    End Sub

    Private Sub WriteToCHx()
        Dim i As Short, bCheck As Boolean
        i = Header.nTargetEqNo
        bCheck = False

        ' copy1 is set even when one of the checks below exits early.
        Header.copy1 = True

        If Header.Connectflg(i) = False Then
            MsgBox(My.Resources.msgbox030, MsgBoxStyle.Exclamation, My.Resources.msg000)
            Exit Sub
        End If

        If (OckStat And &H40) <> 0 Then
            Exit Sub
        End If

        ' Every status check below shows its own message before the method exits, so a channel in
        ' several states produces several messages.
        If (STATUS(i) And AT_bit) <> 0S Then
            If (STATUS(i) And ATS_bit) <> 0S Then
                MsgBox(Header.Ch_Name(i) + " " + My.Resources.msgbox114, MsgBoxStyle.OkOnly, My.Resources.msg000)
            ElseIf OCK.PID = Ecst._PID Then
                MsgBox(Header.Ch_Name(i) + " " + My.Resources.msgbox007, MsgBoxStyle.OkOnly, My.Resources.msg000) 'AT中
            Else
                MsgBox(Header.Ch_Name(i) + " " + My.Resources.msgbox113, MsgBoxStyle.OkOnly, My.Resources.msg000)
            End If
            If Not bCheck Then
                bCheck = True
            End If
        End If

        '.30.07.08
        If (STATUS2(i) And &H1000S) <> 0S Then
            MsgBox(Header.Ch_Name(i) + " " + My.Resources.msgbox123, MsgBoxStyle.OkOnly, My.Resources.msg000) 'オートステップテスト中
            If Not bCheck Then
                bCheck = True
            End If
        End If

        If (STATUS2(i) And &H40S) <> 0S Then
            MsgBox(Header.Ch_Name(i) + " " + My.Resources.msgbox008, MsgBoxStyle.OkOnly, My.Resources.msg000) 'ファンクション中
            If Not bCheck Then
                bCheck = True
            End If
        End If

        If bCheck Then
            Exit Sub
        End If

        '送信中に１ｃｈを選択された時 'version21 23.11.2
        If Header.Copytflg(Header.nTargetEqNo) = True Then
            Header.Copytflg(Header.nTargetEqNo) = False
        End If

        '送信中に１ｃｈを選択し、全ｃｈの送信を行った時 
        If Header.notread = True Then
            Header.notread = False
        End If

        ' With this monitor bit set, the copy block is built and written at once; otherwise the
        ' download is deferred by switching to the online state with download_menu_flg raised.
        If (MonStat And &H8) <> 0 Then
            MonStat = MonStat Or &H10
            MonStat = MonStat Or &H20
            MonStat2 = MonStat2 And Not &H40

            Header.Copytflg(Header.nTargetEqNo) = True

            downloaded_flag(Header.nTargetEqNo) = False

            ' The selectors and Start stay locked while the write runs; only the No branch of
            ' btnStop_Click re-enables them.
            cmbOgirin.Enabled = False
            cmbEnd.Enabled = False
            btnStart.Enabled = False

            Header.Comchk.copyblocktodataRD_copy0(Header._nSourceEqNo, Header.nTargetEqNo)

            KmkSet = 0

            CommState = CState.DOWRITE1CH

            btnStop.Enabled = True

            OckStat = OckStat Or &H80

            download_flag(Header.nTargetEqNo) = True
            'version21 23.10.30
            download_menu_flg = False

        Else

            onoffenable_flg = True 'ver1.018.1
            download_flag(Header.nTargetEqNo) = True
            'version21 23.10.30
            download_menu_flg = True
            CommState = CState.DOONLINE
        End If

    End Sub

    ''' <summary>
    ''' If two channels share a name, the last matching index wins; an unmatched text leaves the
    ''' previous index unchanged.
    ''' </summary>
    Private Sub cmbBox_SelectedIndexChangedCore()
        Dim i As Integer

        If cmbOgirin.Text = cmbEnd.Text Then
            btnStart.Enabled = False
        Else
            btnStart.Enabled = True
        End If

        For i = 0 To Header.Connect_Max
            If cmbOgirin.Text = Header.Ch_Name(i) Then
                Header._nSourceEqNo = CShort(i)
            End If
            If cmbEnd.Text = Header.Ch_Name(i) Then
                Header.nTargetEqNo = CShort(i)
            End If
        Next i
    End Sub

    '*******************************************************************************
    'フォームロードイベント
    '*******************************************************************************
    Private Sub formSubDisp_Copy_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        formSubDisp_Copy_init()
    End Sub

    Private Sub cmbOgirin_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbOgirin.SelectedIndexChanged

        cmbBox_SelectedIndexChangedCore()
    End Sub

    Private Sub cmbEnd_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbEnd.SelectedIndexChanged

        cmbBox_SelectedIndexChangedCore()
    End Sub

    Private Sub btnStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStart.Click

        ' The indices are refreshed from the current selections before writing, so the write never
        ' uses stale source or target values.
        cmbBox_SelectedIndexChangedCore()
        WriteToCHx()

    End Sub

    Private Sub btnStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStop.Click
        Label1.Text = ""
        Dim ans As String = MsgBox(My.Resources.msgbox125, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Resources.msg000)
        ' Both answers set the stop bit, but only No also clears the copy flag and unlocks the
        ' controls.
        If ans = vbYes Then
            RunStat = RunStat Or E_statOPR.SetCancel_ware
        Else
            RunStat = RunStat Or E_statOPR.SetCancel_ware
            MonStat = MonStat And (Not &H10)	'ver1.003.4
            btnStop.Enabled = False                 '08.10.16
            Header.Copytflg(Header.nTargetEqNo) = False
            cmbOgirin.Enabled = True                '08.10.30
            cmbEnd.Enabled = True                   '08.10.30
            btnStart.Enabled = True                 '08.10.30
        End If

    End Sub

    Private Sub formSubDisp_Copy_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The dialog asks only while a copy to the current target is flagged; in both answers the
        ' form still closes, since the event is never cancelled.
        If Header.Copytflg(Header.nTargetEqNo) = True Then
            Header.copy1 = False
            Dim ans As String = MsgBox(My.Resources.msgbox125, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Resources.msg000)
            ' Yes raises the cancel bit and end flag but leaves the copy flag and monitor bit as
            ' they were; No also clears both.
            If ans = vbYes Then
                RunStat = RunStat Or E_statOPR.SetCancel_ware
                Header._bEndFlag = True
                Exit Sub
            End If
            RunStat = RunStat Or E_statOPR.SetCancel_ware
            MonStat = MonStat And (Not &H10)
            Header._bEndFlag = True
            Header.Copytflg(Header.nTargetEqNo) = False

        End If
    End Sub


End Class
