' Saves channel setting data to Shift-JIS text files and loads it back, and also holds helpers for
' showing graph items, clearing the error memory, building error-memory text and starting or
' stopping the communication timer. A save writes one value per line, in one block per channel,
' then marks the file read-only. filesave and filesave1 ask for the file name and drop that
' read-only flag before an overwrite. The readers turn line breaks into commas and split the text.
' The all-channel readers take channel ch's block at offset ch*141. Each reader keeps a cloned
' copy of the target array and puts it back if anything throws, and loading into DataRD_copy also
' sets bit 0x80 of MonStat2 and per-channel load flags.
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports System.IO
'----------------------------------------------------------------------
Partial Module Header

    '----------------------------------------------------------------------
    '　　シリアル通信関数、ポート制御関数、共通関数
    '　　履歴
    '　　2012.03.15 :   新規作成
    '----------------------------------------------------------------------

    '供通関数


    '------------------------------------------------------------------------------
    '　f_Name コメント：グラフの最後の３項目を表示
    '　引数　Com_no = COMｎｏ
    '　　　　　　Show: true: 表示、 false: 非表示
    '　戻り値 無し
    '　備考　    なし
    '------------------------------------------------------------------------------

    Public Sub Disp3Item(ByVal Com_no As Short, Optional ByVal Show As Boolean = True)

        ' The control arrays are zero-based, so Com_no 1 maps to index 0; for example Com_no 33
        ' uses index 32, and its label stays hidden even when Show is True.
        With MainDisp
            .BCSBut(Com_no - 1).Visible = Show
            .BCSText(Com_no - 1).Visible = Show

            ' For the listed item numbers the label is always hidden, and only the button and the
            ' text box follow Show.
            Select Case Com_no
                Case 33, 45, 49, 58, 61, 64, 67, 72, 75, 81, 82, 83, 84, _
                     85, 88, 90, 91, 94, 95, 97, 99, 100, 101, 102, 108, _
                     115, 118, 119

                    .BCSLbl(Com_no - 1).Visible = False
                Case Else
                    .BCSLbl(Com_no - 1).Visible = Show

            End Select

            ' Records the same state in the shared arrays at the same zero-based index as the
            ' controls.
            BtnVisible(Com_no - 1) = Show
            BtnExport(Com_no - 1) = Show

        End With

    End Sub

    ''' <summary>
    ''' Calls Disp3Item for each number from comFrom to comTo inclusive; if comFrom is greater than
    ''' comTo the loop body never runs and nothing changes.
    ''' </summary>
    Public Sub DispnItem(ByVal comFrom As UShort, ByVal comTo As UShort, Optional ByVal Show As Boolean = True)

        Dim i As UShort
        For i = comFrom To comTo
            Disp3Item(i, Show)
            ' These two lines write only the comFrom entry on every pass; each item's own entries
            ' are already set inside Disp3Item.
            BtnVisible(comFrom - 1) = Show
            BtnExport(comFrom - 1) = Show
        Next

    End Sub
    '----------------------------------------------------------------------
    '   4sjで設定データの変更ができるのを解除する
    '   ドライランを外す
    '----------------------------------------------------------------------
    Private Sub ReadCancel()

        Dim Cnt As Short


        ' For every channel from 0 to Connect_Max inclusive, overwrites DataRD addresses 0..AdrNo
        ' with Com_Skc(1..AdrNo+1), so Com_Skc is offset by one from DataRD.
        For Cnt = 0 To Connect_Max
            For k As Short = 1 To AdrNo + 1
                DataRD(Cnt, k - 1) = Com_Skc(k)
            Next
            ' Read after the copy loop, so addresses 135 and 136 hold the newly copied values
            ' wherever the copy reaches them.
            OPUSENew(Cnt) = DataRD(Cnt, 135)
            SETTYPENew(Cnt) = DataRD(Cnt, 136)
            DataKB(Cnt, 119) = False

        Next Cnt

    End Sub

    '----------------------------------------------------------------------
    '　　設定データファイルを一括でフォールダの許可（ファイル作成可能）
    '　　設定データファイルを保存する
    '　　履歴
    '　　2012.03.15 :   新規作成
    '----------------------------------------------------------------------
    Public Sub filesave()

        Dim dia As New SaveFileDialog
        Dim result As Short
        Dim Dlgflg As DialogResult                  'ファイル保存ダイアログの戻り値

        With dia
            ' Any exception, whether from the dialog, the attribute change or SaveFileDT, ends in
            ' the critical msgbox012 message and is not rethrown.
            Try
                dia.InitialDirectory = My.Application.Info.DirectoryPath & "\Setdata\"
                .Filter = "*.b2td(BCxDataFile)|*.b2td"
                .DefaultExt = "b2td"

                Dlgflg = .ShowDialog()
                ' Cancelling the dialog skips everything and writes nothing.
                If Dlgflg = DialogResult.OK Then
                    If File.Exists(.FileName) Then
                        Dim attr As FileAttribute
                        result = MsgBox(My.Resources.msgbox011, _
                                MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                My.Resources.msg000)
                        Select Case result
                            Case MsgBoxResult.Yes
                                'すでにファイルが存在する場合は属性を初期化
                                attr = attr And Not (FileAttribute.ReadOnly)
                                ' attr is never assigned, so it stays 0 and clearing ReadOnly
                                ' still gives 0; setting that drops the read-only flag left by an
                                ' earlier save, so the StreamWriter in SaveFileDT can overwrite
                                ' the file.
                                File.SetAttributes(.FileName, attr)
                            ' On No, the user sees msgbox012 and the sub returns without writing;
                            ' the OkCancel answer is ignored.
                            Case MsgBoxResult.No
                                MsgBox(My.Resources.msgbox012, _
                                        MsgBoxStyle.OkCancel, _
                                        My.Resources.msg000)
                                Exit Sub
                        End Select

                    End If
                    'ファイル保存
                    SaveFileDT(.FileName)

                End If

            Catch ex As Exception
                MsgBox(My.Resources.msgbox012, MsgBoxStyle.Critical, My.Resources.msg000)
            End Try
        End With

    End Sub
    '----------------------------------------------------------------------
    '　　設定データファイルを保存する
    '　　履歴
    '　　2012.03.15 :   新規作成
    '----------------------------------------------------------------------
    Public Sub filesave1()

        ' Same dialog and overwrite flow as filesave, but the final write saves only channel
        ' nSaveEqNo through SaveFileDT1.
        Dim dia As New SaveFileDialog
        Dim result As Short
        Dim Dlgflg As DialogResult                  'ファイル保存ダイアログの戻り値

        With dia
            Try
                dia.InitialDirectory = My.Application.Info.DirectoryPath & "\Setdata\"
                .Filter = "*.b2td(BCxDataFile)|*.b2td"
                .DefaultExt = "b2td"

                Dlgflg = .ShowDialog()
                If Dlgflg = DialogResult.OK Then
                    If File.Exists(.FileName) Then
                        Dim attr As FileAttribute
                        result = MsgBox(My.Resources.msgbox011, _
                                MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                My.Resources.msg000)
                        Select Case result
                            Case MsgBoxResult.Yes
                                'すでにファイルが存在する場合は属性を初期化
                                attr = attr And Not (FileAttribute.ReadOnly)
                                ' Clears the read-only attribute for the same reason as in
                                ' filesave, so the later write does not fail.
                                File.SetAttributes(.FileName, attr)

                            Case MsgBoxResult.No

                                MsgBox(My.Resources.msgbox012, _
                                        MsgBoxStyle.OkCancel, _
                                        My.Resources.msg000)
                                Exit Sub
                        End Select

                    End If

                    SaveFileDT1(.FileName)

                End If

            Catch ex As Exception
                MsgBox(My.Resources.msgbox012, MsgBoxStyle.Critical, My.Resources.msg000)
            End Try
        End With

    End Sub

    '----------------------------------------------------------------------
    '　　全ＣＨの設定データをファイルに書く
    '  　引数　Filename ファイル名
    '----------------------------------------------------------------------
    Public Sub SaveFileDT(ByVal Filename As String)

        'ファイルに書く

        Dim i As Short
        Dim jj As Integer
        Dim readb As New System.Text.StringBuilder(AdrNo)
        Dim line As String

        'バージョン
        Dim vx As String = My.Application.Info.Version.ToString
        vx = Replace(vx, ".", Nothing)       '区切り文字を削除
        DataRD(ReadNo1, 134) = CShort(vx)

        ' Always writes 95 channel blocks, 0 to 94, whatever Connect_Max is.
        For i = 0 To 94
            If Connectflg(i) = True Then

                For jj = 1 To AdrNo_all
                    ' A VB string compared with Nothing is also equal when it is empty, so both
                    ' null and "" values are written as 0.
                    If DataRD(i, jj - 1) = Nothing Then DataRD(i, jj - 1) = 0
                    readb.Append(DataRD(i, jj - 1))
                    ' Every value except the last one of channel 94 is followed by CRLF, so the
                    ' text has no final break of its own and WriteLine adds exactly one.
                    If i = 94 And jj = AdrNo_all Then

                    Else
                        readb.Append(vbCrLf)
                    End If
                Next jj
            Else

                ' A channel that is not connected gets the shared Com_Skc values, so every
                ' unconnected block is identical.
                For jj = 1 To AdrNo_all
                    readb.Append(Com_Skc(jj))
                    If i = 94 And jj = AdrNo_all Then

                    Else
                        readb.Append(vbCrLf)
                    End If
                Next jj

            End If
        Next i

        line = readb.ToString
        ' The file is opened only once its text is made, and closed before it is marked read-only.
        'ファイルを開く
        Dim sw As New StreamWriter(Filename, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
        ' Passing False for append truncates any existing file; the Shift-JIS encoding must match
        ' what the readers use.
        sw.WriteLine(line)
        sw.Dispose()


        '書き込みができないようにする

        File.SetAttributes(Filename, FileAttributes.ReadOnly)


    End Sub
    '----------------------------------------------------------------------
    '　　設定データあるＣＨをファイルに書く
    '  　引数　Filename ファイル名
    '----------------------------------------------------------------------
    Public Sub SaveFileDT1(ByVal Filename As String)

        'ファイルに書く

        Dim i As Short
        Dim jj As Integer
        Dim readb As New System.Text.StringBuilder(AdrNo)
        Dim line As String


        '保存するＣＨ
        i = nSaveEqNo

        'バージョン
        Dim vx As String = My.Application.Info.Version.ToString
        vx = Replace(vx, ".", Nothing)       '区切り文字を削除
        ' Unlike SaveFileDT, the version goes into the saved channel i rather than into ReadNo1.
        DataRD(i, 134) = CShort(vx)

        If Connectflg(i) = True Then

            For jj = 1 To AdrNo_all
                If DataRD(i, jj - 1) = Nothing Then DataRD(i, jj - 1) = 0
                readb.Append(DataRD(i, jj - 1))
                ' The end test still compares against 94, so unless channel 94 is the one being
                ' saved, the last value also gets CRLF and WriteLine adds a second one. The split
                ' in ReadFile1 then yields trailing empty elements that it never reads.
                If i = 94 And jj = AdrNo_all Then

                Else
                    readb.Append(vbCrLf)
                End If
            Next jj
        Else

            For jj = 1 To AdrNo_all
                readb.Append(Com_Skc(jj))
                If i = 94 And jj = AdrNo_all Then

                Else
                    readb.Append(vbCrLf)
                End If
            Next jj

        End If

        line = readb.ToString
        'ファイルを開く
        Dim sw As New StreamWriter(Filename, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
        sw.WriteLine(line)
        sw.Dispose()


        '書き込みができないようにする

        File.SetAttributes(Filename, FileAttributes.ReadOnly)


    End Sub
    '----------------------------------------------------------------------
    '　　設定データファイルをCHにロード
    '　　履歴
    '　　2017.06.29 :   新規作成
    '----------------------------------------------------------------------
    Public Function ReadFile1(ByVal Filename As String) As Boolean

        Dim direc As System.IO.StreamReader
        Dim str As String
        Dim No As Integer
        Dim strArray() As String
        Dim ch As Short
        ' Snapshot of the whole DataRD_copy taken before any change, so it can be put back by the
        ' Catch block.
        Dim Save(,) As String = CType(DataRD_copy.Clone, String(,))
        Dim attr As FileAttribute

        ' Loads into the same channel number that SaveFileDT1 saves from.
        ch = nSaveEqNo
        Try

            direc = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding("Shift-JIS"))

            'ファイルを読み込むとき改行コードをカンマに変換する()
            str = direc.ReadToEnd()
            direc.Dispose()
            ' Line breaks become commas before splitting, so a comma inside a stored value would
            ' also split it and shift every later address.
            str = str.Replace(vbCrLf, ",")                      'セーブの仕方
            '文字列を文字列配列に分割する
            strArray = str.Split(","c)

            ' More than 200 elements marks an all-channel file. It is refused with msg114, nothing
            ' is loaded, and the function still returns True.
            If strArray.Count > 200 Then
                MsgBox(My.Resources.msg114, MsgBoxStyle.Critical, My.Resources.msg000)

            Else
                '一行に一つのデータ・アドレスデータが存在する
                For No = 1 To AdrNo_all
                    'かなりの時間がかかがる
                    System.Windows.Forms.Application.DoEvents()
                    ' One-based addresses 119 to 122, 124, 127 and 128 are skipped, so those
                    ' DataRD_copy entries keep their current values.
                    Select Case No
                        Case 119, 122
                            Continue For
                        Case 120, 121
                            Continue For
                        Case 127, 128
                            Continue For
                        Case 124
                            Continue For
                    End Select

                    ' The file must hold at least AdrNo_all elements; a shorter one throws here,
                    ' and the Catch block restores the snapshot.
                    DataRD_copy(ch, No - 1) = strArray(No - 1)

                Next

                '書き込み禁止を解除
                attr = attr And Not (FileAttribute.ReadOnly)
                ' attr is 0, so this removes the read-only flag that the save put on the file.
                File.SetAttributes(Filename, attr)
                ' The flags are set only after the copy loop, so a failure while copying leaves
                ' MonStat2 and the channel flags unchanged.
                MonStat2 = MonStat2 Or &H80
                LoadflgCH(ch) = True

                RDFsflg(ch) = RDFs._ReadFile
                MsgBox(My.Resources.msg115, MsgBoxStyle.Information, My.Resources.msg000)
            End If
            ' True is returned both after a load and after the size refusal above; only an
            ' exception gives False.
            Return True
        Catch ex As Exception
            DataRD_copy = CType(Save.Clone, String(,))
            CommState = CState.DOSHOW

            Return False

        End Try

    End Function


    '----------------------------------------------------------------------
    '　　設定データファイルを接続中のＣＨに読み込む
    '　　履歴
    '　　2012.10.02 :   新規作成
    '----------------------------------------------------------------------
    Public Function ReadFile(ByVal Filename As String) As Boolean

        Dim direc As System.IO.StreamReader
        Dim str As String
        Dim Adr As Short
        Dim strArray() As String
        Dim ch As Short, No As Short
        Dim Save(,) As String = CType(DataRD.Clone, String(,))
        Dim attr As FileAttribute

        '現在の設定値をコピー
        For ch = 0 To Connect_Max
            If Connectflg(ch) = True Then
                For Adr = 1 To AdrNo
                    System.Windows.Forms.Application.DoEvents()
                    Save(ch, Adr - 1) = CStr(DataRD(ch, Adr - 1).Clone)
                Next
            End If
        Next

        Try

            direc = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding("Shift-JIS"))

            'ファイルを読み込むとき改行コードをカンマに変換する()
            str = direc.ReadToEnd()
            direc.Dispose()
            str = str.Replace(vbCrLf, ",")
            '文字列を文字列配列に分割する
            strArray = str.Split(","c)
            ' Only connected channels are loaded; other channels keep their current DataRD values.
            For ch = 0 To Connect_Max
                If Connectflg(ch) = True Then
                    For Adr = 1 To AdrNo_all
                        'かなりの時間がかかがる
                        System.Windows.Forms.Application.DoEvents()
                        ' Each channel's block starts at element ch*141. For example, ch 2 and Adr
                        ' 5 give No 287, which reads strArray(286).
                        No = CShort((Adr + (ch * 141)))


                        ' Addresses 120 to 137 are never taken from the file, so the current
                        ' values there are kept.
                        Select Case Adr
                            Case 120 To 137
                            Case Else
                                DataRD(ch, Adr - 1) = strArray(No - 1)
                        End Select

                    Next Adr
                End If
            Next
            '書き込み禁止を解除
            attr = attr And Not (FileAttribute.ReadOnly)
            File.SetAttributes(Filename, attr)

            ' Unlike the DataRD_copy loaders, no load flags or MonStat2 bits are set here.
            Return True
        Catch ex As Exception
            ' On any exception, including a file too short for a connected channel's block, DataRD
            ' is restored whole and CommState is set to DOSHOW.
            DataRD = CType(Save.Clone, String(,))
            CommState = CState.DOSHOW

            Return False
        End Try

    End Function
    '----------------------------------------------------------------------
    '　　全ＣＨの設定データファイルを読み込む
    '　　履歴
    '　　2012.10.02 :   新規作成
    '----------------------------------------------------------------------
    Public Function ReadFile95(ByVal Filename As String) As Boolean

        Dim direc As System.IO.StreamReader
        Dim str As String
        Dim Adr As Integer
        Dim strArray() As String
        Dim ch As Short, No As Short
        Dim Save(,) As String = CType(DataRD_copy.Clone, String(,))
        Dim attr As FileAttribute

        Try

            direc = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding("Shift-JIS"))

            'ファイルを読み込むとき改行コードをカンマに変換する()
            str = direc.ReadToEnd()
            direc.Dispose()
            str = str.Replace(vbCrLf, ",")
            '文字列を文字列配列に分割する
            strArray = str.Split(","c)

            ' Fewer than 200 elements marks a single-channel file. It is refused with msg114, and
            ' the function returns True without loading.
            If strArray.Count < 200 Then
                MsgBox(My.Resources.msg114, MsgBoxStyle.Critical, My.Resources.msg000)

            Else
                ' Loads every channel up to Connect_Max, whether connected or not.
                For ch = 0 To Connect_Max
                    ' These flags are set before the channel is copied, so if a later copy throws,
                    ' DataRD_copy is restored but the flags stay set.
                    LoadflgCH(ch) = True
                    RDFsflg(ch) = RDFs._ReadFile

                    For Adr = 1 To AdrNo_all
                        'かなりの時間がかかがる
                        System.Windows.Forms.Application.DoEvents()
                        ' Same skipped addresses as ReadFile1, so those entries keep their current
                        ' values.
                        Select Case Adr
                            Case 119, 122 'DAC設定は除く
                                Continue For
                            Case 120, 121
                                Continue For
                            Case 127, 128
                                Continue For
                            Case 124
                                Continue For
                        End Select


                        ' For example, ch 1 and Adr 1 give No 142, which reads strArray(141), the
                        ' first value of the second block.
                        No = CShort((Adr + (ch * 141)))

                        DataRD_copy(ch, Adr - 1) = strArray(No - 1)
                    Next Adr
                Next
                '書き込み禁止を解除
                attr = attr And Not (FileAttribute.ReadOnly)
                File.SetAttributes(Filename, attr)
                MonStat2 = MonStat2 Or &H80
                MsgBox(My.Resources.msg115, MsgBoxStyle.Information, My.Resources.msg000)
            End If
            Return True
        Catch ex As Exception
            DataRD_copy = CType(Save.Clone, String(,))
            CommState = CState.DOSHOW

            Return False
        End Try

    End Function


    '------------------------------------------------------------------------------
    '   f_Name  error_memoクリア
    '   引数　
    '------------------------------------------------------------------------------
    Public Sub resetcom_errormemory()

        Dim i As Long
        ' When errorno is 0 nothing is cleared, not even entry 0.
        If errorno > 0 Then
            ' The loop includes errorno itself; for example, errorno 3 clears entries 0 through 3.
            For i = 0 To errorno
                errorcode(i) = Nothing
                errorkmkstt(i) = 0
                errorkmkname(i) = Nothing
                errormemo(i) = Nothing
            Next i
            errorno = 0
        End If

    End Sub

    '------------------------------------------------------------------------------
    '   f_Name コメント：エラーメモリに書き込む文字列を作成
    '   引数　sttkmk = 項目,、writedata文字列、
    '  戻り値 string = 表示する文字列
    '------------------------------------------------------------------------------
    Public Function geterrormemo(ByVal sttkmk1 As Integer, ByVal writedata As String) As String
        Dim string1 As String


        string1 = Nothing

        ' Only item 33 can produce text; every other item, or any other writedata, returns
        ' Nothing.
        Select Case sttkmk1
            Case 33
                ' Bit 0x200 of STATUS must be clear for either message. The "0001" message also
                ' needs bit 0x400 clear and OCK.PID other than Ecst._PID.
                If (STATUS(ReadNo1) And &H200) = 0 Then
                    If writedata = "0002" Then

                        string1 = My.Resources.msgbox107 & vbCrLf & My.Resources.msgbox104
                    End If
                End If
                ' For example, with STATUS at &H400, writedata "0002" still gets the msgbox107
                ' text, but "0001" gets Nothing because bit 0x400 is set.
                If (STATUS(ReadNo1) And &H400) = 0 Then
                    If (STATUS(ReadNo1) And &H200) = 0 Then
                        If writedata = "0001" Then
                            If OCK.PID <> Ecst._PID Then
                                string1 = My.Resources.msgbox106 & vbCrLf & My.Resources.msgbox105
                            End If
                        End If
                    End If
                End If
        End Select

        Return string1

    End Function
    '------------------------------------------------------------------------------
    '　f_Name タイマー制御をする。
    '　引数    i=0; タイマー止める 1:スタート
    '
    '　戻り値 無し
    '　備考　    なし
    '------------------------------------------------------------------------------
    Public Sub Timer_SS(ByVal i As Short)

        ' Sleep_Run(1) is called before both the stop and the start branches.
        Sleep_Run(1)

        ' A value of 0 stops monitoring; any other value starts it.
        If i = 0 Then
            MonState = DONONE
            ' This loop waits until Com_Endflg is False and depends on code run during DoEvents to
            ' clear it; if nothing clears it, the sub never returns.
            Do
                System.Windows.Forms.Application.DoEvents()
            Loop Until Com_Endflg = False


            ' In demo mode the timer is neither stopped nor started, and only MonState changes.
            If Demo_Flg = False Then MainDisp.comTimer.Stop()
        Else
            MonState = DOMONITOR
            If Demo_Flg = False Then MainDisp.comTimer.Start()
            ' Resets the communication flags when monitoring starts, so the timer begins with no
            ' pending end or response wait.
            MainDisp.comTimerFlag = False
            Com_Endflg = False
            response_wait = False
        End If

        ' In demo mode every channel up to Connect_Max is marked connected in chartConnect, in
        ' both the start and the stop case.
        If Demo_Flg = True Then
            Dim ch As Integer

            For ch = 0 To Connect_Max
                chartConnect(ch) = True
            Next
        End If
    End Sub


End Module
