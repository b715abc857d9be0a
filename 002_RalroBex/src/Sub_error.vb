' Keeps the alarm history for channels, both in this form's grid and in daily CSV files under the
' History folder. On load the grid headers are set, the shared Header.SubAlarmHistoryOpeningFlg is
' raised, and the grid is rebuilt from every CSV file. AlarmChk compares a channel's STATUS bits
' and connection flag with the states stored in AlmState, and calls HysWrite on each change.
' HysWrite adds a row at the top of the grid only while the flag is set, and always passes the
' record to HysSave, which appends it to the day's file. Closing the form clears the flag, and the
' clear button deletes the CSV files after asking.
Imports System.Threading
Public Class Sub_error
    ''********************************************************************************
    ''* [機能]       フォームロード発生時の処理
    ''* [戻り値]
    ''* [引数]       なし
    ''* [備考]
    ''********************************************************************************
    Private Sub Sub_error_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''----------リソースファイルのロード----------
        errorlist = New String(5) {My.Resources.msg082, My.Resources.msg083, My.Resources.msg084, My.Resources.msg085, My.Resources.msg086, My.Resources.msg087} 'errorlist
        closebut.Text = My.Resources.msg026            '閉じるボタン
        btnclear.Text = My.Resources.msg117            '消去ボタン
        Me.Text = My.Resources.msg080

        ' Columns 0 to 3 receive the four fields in the order that HysWrite fills its cells and
        ' HysSave writes the CSV: date, time, name, alarm text.
        DataGridView1.Columns(0).HeaderText = My.Resources.msg088
        DataGridView1.Columns(1).HeaderText = My.Resources.msg090
        DataGridView1.Columns(2).HeaderText = My.Resources.msg092
        DataGridView1.Columns(3).HeaderText = My.Resources.msg089
        ' Raising the flag before the grid is built lets HysWrite add live rows to this grid from
        ' now on; both ways of closing the form lower it again.
        Header.SubAlarmHistoryOpeningFlg = True
        DataGridView1Make()
    End Sub
    ''********************************************************************************
    ''* [機能]       DataGridView にデータを書き込む
    ''* [戻り値]     なし
    ''* [引数]       なし
    ''* [備考]       
    ''********************************************************************************
    Public Sub DataGridView1Make()
        ''-----------------------------------------------------------------
        Dim datestr As String
        Dim lineNo As Int32
        Dim i As Integer
        ' Pending window messages are handled before the file reading below holds the UI thread.
        Application.DoEvents()
        Dim strActionFolder As String
        strActionFolder = My.Application.Info.DirectoryPath & "\History\"
        ' CreateDirectory does nothing when the folder already exists, and it stops GetFiles from
        ' failing the first time the program runs.
        System.IO.Directory.CreateDirectory(strActionFolder)

        Dim objdi As New System.IO.DirectoryInfo(strActionFolder)
        Dim csvFiles() As System.IO.FileInfo = objdi.GetFiles("*.csv", _
                                System.IO.SearchOption.AllDirectories)

        Dim entries As New ArrayList

        ' Lines from all files are gathered into entries in the order GetFiles returns the files.
        For Each csvFile As System.IO.FileInfo In csvFiles

            If csvFile IsNot Nothing Then
                lineNo = 0
                For Each datestr In System.IO.File.ReadAllLines(strActionFolder & csvFile.Name, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    lineNo = lineNo + 1
                    ' lineNo starts at 1, so the first two lines of each file are skipped; a file
                    ' with two or fewer lines adds nothing.
                    If lineNo > 2 Then
                        entries.Add(datestr)
                    End If
                Next
            End If

        Next

        ' Rows are added from the last collected line back to the first, so the newest lines come
        ' first, as with HysWrite's inserts at row 0; collected lines A, B, C show as C, B, A.
        For i = entries.Count - 1 To 0 Step -1
            ' Each comma-separated field of the line fills one column, in order.
            DataGridView1.Rows.Add(entries(i).ToString.Split(","c))

        Next
    End Sub
    ''********************************************************************************
    ''* [機能]       アラームチェック処理実行（1秒間隔)
    ''* [戻り値]     なし
    ''* [引数]       なし
    ''* [備考]       
    ''********************************************************************************
    Public Sub AlarmChk(ByVal Ds As Integer)
        ' Each of the seven conditions has a fixed slot almidx 0 to 6 in AlmState(, Ds), and an
        ' entry is written only when the condition differs from the stored state, so repeated
        ' calls with an unchanged status write nothing. Example, with DataRD(Ds, 84) not 19:
        ' STATUS(Ds) = 12 sets bits 4 and 8, so slots 0 and 1 turn on and two ON entries are
        ' written; calling again with 12 writes nothing; then STATUS(Ds) = 8 writes one OFF entry,
        ' for slot 0.
        Application.DoEvents()
        Dim almidx As Integer
        almidx = 0
        ' The first four alarms build their text from a name resource plus a shared ON (msg064) or
        ' OFF (msg065) suffix.
        If (STATUS(Ds) And 4) = 4 Then    '上上限アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg059 & My.Resources.Subalarm_msg064, Ds)
            End If
        Else                                '上上限アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg059 & My.Resources.Subalarm_msg065, Ds)
            End If
        End If
        almidx += 1
        ' When DataRD(Ds, 84) is 19 the upper alarm is skipped; its slot stays reserved, so every
        ' alarm keeps its slot whatever that value is.
        If DataRD(Ds, 84) <> 19 Then
            If (STATUS(Ds) And 8) = 8 Then    '上限アラームON
                If AlmState(almidx, Ds) = False Then
                    AlmState(almidx, Ds) = True
                    HysWrite(My.Resources.Subalarm_msg060 & My.Resources.Subalarm_msg064, Ds)
                End If
            Else                                    '上限アラームOFF
                If AlmState(almidx, Ds) = True Then
                    AlmState(almidx, Ds) = False
                    HysWrite(My.Resources.Subalarm_msg060 & My.Resources.Subalarm_msg065, Ds)
                End If
            End If
        End If
        almidx += 1
        If (STATUS(Ds) And 2048) = 2048 Then    '下限アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg061 & My.Resources.Subalarm_msg064, Ds)
            End If
        Else                                    '下限アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg061 & My.Resources.Subalarm_msg065, Ds)
            End If
        End If
        almidx += 1
        If (STATUS(Ds) And 4096) = 4096 Then    '下下限アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg062 & My.Resources.Subalarm_msg064, Ds)
            End If
        Else                                    '下下限アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg062 & My.Resources.Subalarm_msg065, Ds)
            End If
        End If
        almidx += 1
        ' This is the same edge test, using the UP_bit mask, but here ON and OFF each have their
        ' own whole message instead of a prefix plus a suffix.
        If (STATUS(Ds) And UP_bit) = UP_bit Then  'DeltaUP上限アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg066, Ds)
            End If
        Else                                    'DeltaUP上限アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg067, Ds)
            End If
        End If
        almidx += 1
        If (STATUS(Ds) And DOWN_bit) = DOWN_bit Then  'Delta下限アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg068, Ds)
            End If
        Else                                    'Delta下限アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg069, Ds)
            End If
        End If
        almidx += 1
        ' The last slot is driven by Header.Connectflg and not by STATUS: a False connection flag
        ' means the alarm is on.
        If Header.Connectflg(Ds) = False Then  '断線アラームON
            If AlmState(almidx, Ds) = False Then
                AlmState(almidx, Ds) = True
                HysWrite(My.Resources.Subalarm_msg070, Ds)
            End If
        Else                                    '断線アラームOFF
            If AlmState(almidx, Ds) = True Then
                AlmState(almidx, Ds) = False
                HysWrite(My.Resources.Subalarm_msg071, Ds)
            End If
        End If
    End Sub
    ''********************************************************************************
    ''* [機能]       DataGridView1にアラームデータ書き込み処理
    ''* [戻り値]     なし
    ''* [引数]       なし
    ''* [備考]       
    ''********************************************************************************
    Public Sub HysWrite(ByVal almstr As String, ByVal No As Short)
        ' The same Dat, Tim and Name strings go both to the grid and to the file, so a reloaded
        ' form shows the same text that was shown live.
        Dim Dat As String
        Dim Tim As String
        Dim Name As String
        ' The date text follows the UI culture's short date pattern, so its format in the file
        ' varies with the culture. The time is always 24-hour HH:mm:ss.
        ''***日付、時刻の取得***
        Dat = Date.Now.ToString(System.Threading.Thread.CurrentThread.CurrentUICulture.DateTimeFormat.ShortDatePattern)
        Tim = Date.Now.ToString("HH:mm:ss")
        Name = Ch_Name(No)
        ' Only the grid row depends on the flag; HysSave runs either way, so alarms raised while
        ' the form is closed still appear on its next load through DataGridView1Make.
        If SubAlarmHistoryOpeningFlg = True Then
            ' Insert(0, 1) adds one empty row at the top, and its four cells are then filled,
            ' which keeps the newest entry first.
            DataGridView1.Rows.Insert(0, 1)
            DataGridView1.Rows(0).Cells(0).Value = Dat
            DataGridView1.Rows(0).Cells(1).Value = Tim
            DataGridView1.Rows(0).Cells(2).Value = Name
            DataGridView1.Rows(0).Cells(3).Value = almstr
        End If
        ''***アラームを履歴保存用テキストファイルに記載***
        HysSave(Dat, Tim, Name, almstr)

    End Sub
    ''********************************************************************************
    ''* [機能]      アラーム履歴(His年_月_日.csv)を作成して追記する
    ''* [戻り値]　　なし 
    ''* [引数]　　　なし　　　　　　
    ''* [備考]  csv形式　***
    ''********************************************************************************
    Public Sub HysSave(ByVal Dat As String, ByVal Tim As String, ByVal Name As String, ByVal content As String)
        Dim path As String
        Dim HysDir As String
        Static EmpWriteFlg As Boolean = False
        ''***ファイル名***
        HysDir = My.Application.Info.DirectoryPath & "\History\"
        System.IO.Directory.CreateDirectory(HysDir)
        ' The file name uses the current date without zero padding, so month 3, day 5 gives
        ' His<year>_3_5.csv, and a new file starts each day.
        path = HysDir & "His" & Year(Date.Now) & "_" & Month(Date.Now) & "_" & DateAndTime.Day(Date.Now) & ".csv"
        ''***ファイルパスの存在をチェック***
        If (System.IO.File.Exists(path)) Then
            ' Fields are joined by commas as they are. Because DataGridView1Make splits on commas,
            ' a row read back has one field for each comma-separated piece.
            System.IO.File.AppendAllText(path, Dat & "," & Tim & "," & Name & "," & content & Environment.NewLine(), System.Text.Encoding.GetEncoding("Shift-JIS"))  'CSVデータ項目に区切り文字を追加
        Else
            'ファイルが存在しない場合には、新規に作成して、ヘッダーを書き込む
            ' A new file gets a title line and a header row first. These are the two lines that
            ' DataGridView1Make skips.
            System.IO.File.AppendAllText(path, My.Resources.Subalarm_msg095 & Environment.NewLine(), System.Text.Encoding.GetEncoding("Shift-JIS"))        'MESSAGE
            ' The header row holds four resource texts, one for each grid column.
            System.IO.File.AppendAllText(path, My.Resources.Subalarm_msg096 & "," & My.Resources.Subalarm_msg097 & "," & My.Resources.Subalarm_msg098 & "," & My.Resources.Subalarm_msg099 & Environment.NewLine(), System.Text.Encoding.GetEncoding("Shift-JIS"))        'ヘッダー部分 
            System.IO.File.AppendAllText(path, Dat & "," & Tim & "," & Name & "," & content & Environment.NewLine(), System.Text.Encoding.GetEncoding("Shift-JIS"))  'CSVデータ項目に区切り文字を追加
        End If
    End Sub
    '************************************************************************************
    '   関数名  :   closebut_Click()　
    '   機能　  :   履歴表示デストロイイベント（終了時の処理)
    '   戻り値  :   なし
    '   引数    :   (sender)徹底詮索y
    '               (e)Eventオープン要因　　　　　　　　　　
    '   機能説明:   閉じるボタン押下で閉じる
    '                                       
    '   備考    :   　
    '************************************************************************************
    Private Sub closebut_Click(sender As System.Object, e As System.EventArgs) Handles closebut.Click
        ' Me.Close raises FormClosing, which already lowers the flag; this line lowers it again.
        Me.Close()
        Header.SubAlarmHistoryOpeningFlg = False
    End Sub
    '************************************************************************************
    '   関数名  :   btnclear_Click()　
    '   機能　  :   履歴表示データ消去イベント発生での処理
    '   戻り値  :   なし
    '   引数    :   (sender)徹底詮索y
    '               (e)Eventオープン要因　　　　　　　　　　
    '   機能説明:   
    '                                       
    '   備考    :   　
    '************************************************************************************
    Private Sub btnclear_Click(sender As System.Object, e As System.EventArgs) Handles btnclear.Click
        Try
            Dim objdi As System.IO.DirectoryInfo
            Dim strActionFolder As String
            Dim answer As String
            ' Unlike DataGridView1Make, this handler does not create the folder, so a missing
            ' folder makes GetFiles throw, and the Catch shows the message.
            strActionFolder = My.Application.Info.DirectoryPath & "\History\"

            objdi = New System.IO.DirectoryInfo(strActionFolder)

            Dim csvFiles() As System.IO.FileInfo = objdi.GetFiles("*.csv", _
                                System.IO.SearchOption.AllDirectories)

            ' With no files, no question is asked and the grid is left unchanged.
            If csvFiles.Length > 0 Then
                ' The question is asked once, before the loop, and its answer applies to every
                ' file.
                answer = MsgBox(My.Resources.msgbox121, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.msg000)
                For Each csvFile As System.IO.FileInfo In csvFiles
                    If csvFile IsNot Nothing Then

                        Select Case answer

                            ' On No, nothing happens for any file.
                            Case MsgBoxResult.No

                            ' On Yes every file is deleted and the grid is emptied. An exception
                            ' on any file stops the remaining deletions and is shown by the
                            ' Catch.
                            Case MsgBoxResult.Yes
                                csvFile.Delete()
                                DataGridView1.Rows.Clear()

                        End Select

                    Else
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Files deleted before the exception stay deleted.
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Resources.msg000)
        End Try

    End Sub

    ''' <summary>
    ''' FormClosing runs however the form is closed, including the title bar button, so HysWrite
    ''' stops adding grid rows once the form is gone.
    ''' </summary>
    Private Sub Sub_error_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Header.SubAlarmHistoryOpeningFlg = False
    End Sub
End Class
