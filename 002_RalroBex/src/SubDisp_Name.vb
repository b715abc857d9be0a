''' <summary>
''' Lets the user edit the names held in Header.Ch_Name for indices 0 to 94 and passes the result on
''' to other forms. On load, the form builds one label and one text box per index in code, fills
''' each box from Header.Ch_Name and disables boxes whose Header.Connectflg entry is False. Pressing
''' OK copies nonblank boxes back into Header.Ch_Name and tells Chart.Graph1 about each one. Unless
''' Header.Demo_Flg is set, it then writes all 95 names to DataFile1. It also refills the name combo
''' boxes of several other forms and, when enabled, the first column of Sub_AllDisp.DG_1. Cancel and
''' OK both end by closing the form.
''' </summary>
Public Class SubDisp_Name

    Dim MyLabeles() As Label            ' 表示データラベル配列
    Dim MyTextes() As TextBox           ' 表示データテキスト配列

    Private Sub SubDisp_Name_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Text = My.Resources.Title000

        Me.Cancel.Text = My.Resources.msg066

        ' Both arrays get 95 slots (0 to 94), matching every loop in this form; the controls exist
        ' only because this loop creates them.
        ReDim MyLabeles(94)
        ReDim MyTextes(94)

        ' ラベル＆テキスト.text　追加
        For i = 0 To 94
            MyLabeles(i) = New Label()
            MyTextes(i) = New TextBox()

            MyLabeles(i).Height = 20
            MyLabeles(i).Width = 40
            MyTextes(i).Height = 19
            MyTextes(i).Width = 150
            ' name設定
            MyLabeles(i).Name = "MyLabel" + i.ToString         ' name設定		
            ' Format pads to two digits, so index 7 shows as No.07.
            MyLabeles(i).Text = "No." + Format(i, "00")         ' label.text設定　 

            '位置
            ' Five columns of 20 rows, 30 pixels apart. Example: channel 85 goes in the fifth
            ' column at Left 810, Top (85 - 80) * 30 + 14 = 164.
            If i > 79 Then
                MyLabeles(i).Left = 810
                MyLabeles(i).Top = ((i - 80) * 30) + 14
            ElseIf i > 59 Then
                MyLabeles(i).Left = 610
                MyLabeles(i).Top = ((i - 60) * 30) + 14
            ElseIf i > 39 Then
                MyLabeles(i).Left = 410
                MyLabeles(i).Top = ((i - 40) * 30) + 14
            ElseIf i > 19 Then
                MyLabeles(i).Left = 210
                MyLabeles(i).Top = ((i - 20) * 30) + 14
            Else
                MyLabeles(i).Left = 10
                MyLabeles(i).Top = (i * 30) + 14
            End If

            ' Boxes follow the same five-column scheme as the labels but sit 40 pixels further
            ' right and 4 pixels higher, so each box lines up beside its label; for index 85 that
            ' gives Left 850, Top 160.
            MyTextes(i).Name = "MyText" + i.ToString			 ' name設定
            If i > 79 Then
                MyTextes(i).Left = 850
                MyTextes(i).Top = ((i - 80) * 30) + 10
            ElseIf i > 59 Then
                MyTextes(i).Left = 650
                MyTextes(i).Top = ((i - 60) * 30) + 10
            ElseIf i > 39 Then
                MyTextes(i).Left = 450
                MyTextes(i).Top = ((i - 40) * 30) + 10
            ElseIf i > 19 Then
                MyTextes(i).Left = 250
                MyTextes(i).Top = ((i - 20) * 30) + 10
            Else
                MyTextes(i).Left = 50
                MyTextes(i).Top = (i * 30) + 10
            End If


            Me.Controls.Add(MyLabeles(i))    ' label追加　
            Me.Controls.Add(MyTextes(i))     ' text追加　

            ' Typing is capped at 10 characters, which also caps what reaches Header.Ch_Name and
            ' DataFile1.
            MyTextes(i).MaxLength = 10

        Next


        ' The boxes are filled in a second pass after all controls exist; a disabled box still
        ' shows its name but cannot be edited, so its entry comes back unchanged on OK.
        For i = 0 To 94
            MyTextes(i).Text = Header.Ch_Name(i)
            If Header.Connectflg(i) = False Then
                MyTextes(i).Enabled = False
            End If
        Next

    End Sub

    Private Sub SubDisp_Name_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub MyBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click, OK.Click
        Dim i As Integer
        Dim My_Hdl As Integer
        Dim StName(100) As String
        Dim mainChIdx, aboutChIdx, copySourceIdx, copyTargetIdx, fileSourceIdx, fileTargetIdx, unit1Idx, trsIdx As Short

        ' For Cancel, everything below is skipped and the form only closes, so edits are
        ' discarded.
        If sender Is OK Then

            For i = 0 To 94
                StName(i) = MyTextes(i).Text
                ' The trimmed copy only decides whether a box counts as blank; a blank or
                ' all-space box keeps the old name, while a nonblank one is stored as typed,
                ' spaces included.
                StName(i) = StName(i).Trim
                If StName(i) <> "" Then
                    Header.Ch_Name(i) = MyTextes(i).Text
                    ' Every nonblank entry is passed to the chart, whether or not its text
                    ' changed.
                    Chart.Graph1.ChangeDeviceName(i, Header.Ch_Name(i))
                End If
            Next

            ' In demo mode the new names live only in memory.
            If Header.Demo_Flg = False Then
                ' The file is left read-only after each save, so that attribute must be cleared
                ' first or opening it for output would fail.
                If System.IO.File.Exists(DataFile1) = True Then
                    System.IO.File.SetAttributes(DataFile1, CType(FileAttribute.Normal, System.IO.FileAttributes))
                End If

                My_Hdl = FreeFile()

                ' OpenMode.Output replaces the file's contents; WriteLine then writes one quoted
                ' name per line, index 0 first, so line order equals index order.
                FileOpen(My_Hdl, DataFile1, OpenMode.Output)

                For i = 0 To 94
                    WriteLine(My_Hdl, Header.Ch_Name(i))
                Next i

                FileClose(My_Hdl)

                System.IO.File.SetAttributes(DataFile1, System.IO.FileAttributes.ReadOnly)
            End If


            'チャートのチャンネル選択コンボボックスのメニュー名修正

            With MainDisp.Cmb_CH
                ' Clearing the items resets SelectedIndex to -1, so the index saved here is put
                ' back once the list is rebuilt; the same save, clear, refill and restore steps
                ' repeat for each combo box below.
                mainChIdx = .SelectedIndex			' コンボボックスインデックス記録
                .Items.Clear()			' コンボボックスアイテムクリア

                ' This list takes every index from 0 to Header.Connect_Max, connected or not, so a
                ' list position equals the index.
                For i = 0 To Header.Connect_Max
                    .Items.Add(Header.Ch_Name(i))
                Next i
                If .SelectedIndex = -1 Then
                    .SelectedIndex = mainChIdx

                End If
            End With


            With Sub_about.Cmb_CH
                aboutChIdx = .SelectedIndex			' コンボボックスインデックス記録
                .Items.Clear()			' コンボボックスアイテムクリア

                For i = 0 To Header.Connect_Max
                    .Items.Add(Header.Ch_Name(i))
                Next i
                If .SelectedIndex = -1 Then
                    .SelectedIndex = aboutChIdx

                End If
            End With


            'フォーム２（コピー元チャンネル選択、コピー先チャンネル選択）コンボボックスのメニュー名修正
            With formSubDisp_Copy
                copySourceIdx = .cmbOgirin.SelectedIndex			' コンボボックスインデックス記録
                copyTargetIdx = .cmbEnd.SelectedIndex
                .cmbOgirin.Items.Clear()			' コンボボックスアイテムクリア
                .cmbEnd.Items.Clear()
                ' Only entries with Connectflg True are added, so positions count connected
                ' entries only; if just indices 0 and 2 are connected, index 2 sits at position 1.
                For i = 0 To Header.Connect_Max
                    If (Header.Connectflg(i) = True) Then
                        .cmbOgirin.Items.Add(Header.Ch_Name(i))
                        .cmbEnd.Items.Add(Header.Ch_Name(i))
                    End If
                Next i
                ' If either box lost its selection, both saved indexes are written back.
                If .cmbOgirin.SelectedIndex = -1 Or .cmbEnd.SelectedIndex = -1 Then
                    .cmbOgirin.SelectedIndex = copySourceIdx '選択した値のインデックスに更新する
                    .cmbEnd.SelectedIndex = copyTargetIdx
                End If

            End With

            'チャンネル指定コピーのコンボボックスの文字列変更
            With formSubDisp_File
                fileSourceIdx = .cmbChCopy.SelectedIndex
                fileTargetIdx = .cmbChEnd.SelectedIndex
                .cmbChCopy.Items.Clear()
                .cmbChEnd.Items.Clear()
                ' Unlike the copy form, both lists here take every index up to Header.Connect_Max.
                For i = 0 To Header.Connect_Max
                    .cmbChCopy.Items.Add(Header.Ch_Name(i))
                    .cmbChEnd.Items.Add(Header.Ch_Name(i))
                Next i
                If .cmbChCopy.SelectedIndex = -1 Or .cmbChEnd.SelectedIndex = -1 Then
                    .cmbChCopy.SelectedIndex = fileSourceIdx
                    .cmbChEnd.SelectedIndex = fileTargetIdx
                End If
            End With

            '1ユニットのみ保存読出書込コンボボックスのの文字列変更
            With formSubDisp_LoadSave1Unit
                unit1Idx = .TRS_cmbName.SelectedIndex
                .TRS_cmbName.Items.Clear()
                ' Filtered to connected entries as in the copy form, so the saved position refers
                ' to that filtered list.
                For i = 0 To Header.Connect_Max
                    If (Header.Connectflg(i) = True) Then
                        .TRS_cmbName.Items.Add(Header.Ch_Name(i))
                    End If
                Next i
                If .TRS_cmbName.SelectedIndex = -1 Then
                    .TRS_cmbName.SelectedIndex = unit1Idx
                End If
            End With

            'コピー、２信号一致、ファイル操作、チャンネル指定コンボボックスの文字列変更
            With formSubDisp_TRS
                trsIdx = .TRS_cmbName.SelectedIndex
                .TRS_cmbName.Items.Clear()
                For i = 0 To Header.Connect_Max
                    If (Header.Connectflg(i) = True) Then
                        .TRS_cmbName.Items.Add(Header.Ch_Name(i))
                    End If
                Next i
                If .TRS_cmbName.SelectedIndex = -1 Then
                    .TRS_cmbName.SelectedIndex = trsIdx
                End If

            End With

            '一覧表設定
            If Header.AllDisp_flg = True Then

                ' The grid changes only when Header.AllDisp_flg is set and tab 0 is active; other
                ' tab numbers leave it untouched. Row i gets name i, and rows of unconnected
                ' entries are cleared to Nothing.
                Select Case Header.tabNo1
                    Case 0
                        For i = 0 To Header.Connect_Max
                            If Header.Connectflg(i) = True Then
                                Sub_AllDisp.DG_1.Rows(i).Cells(0).Value = Header.Ch_Name(i)
                            Else
                                Sub_AllDisp.DG_1.Rows(i).Cells(0).Value = Nothing
                            End If
                        Next
                End Select

            End If


        End If
        Me.Close()
    End Sub


End Class
