''' <summary>
''' All channels in one list: row i is channel i, kept current once a second from the monitor data
''' while the form is open.
''' </summary>
Public Class Sub_AllDisp

    Private Sub Sub_AllDisp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' While these are set, SubDisp_Name renames the rows.
        Header.AllDisp_flg = True
        Header.tabNo1 = 0
        ShowAll()
        Timer1.Start()
    End Sub

    Private Sub Sub_AllDisp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Timer1.Stop()
        Header.AllDisp_flg = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ShowAll()
    End Sub

    ''' <summary>
    ''' Fills each row from the monitor block of its channel as the main screen shows it: PV (column
    ''' 119, or Er10/Er1/Er2 from the error word 132), SV (122), MV1 (120), MV2 (121, shown
    ''' negative), STEP (125), the run state from STATUS2 and the alarm lamps from STATUS. Rows of
    ''' channels not connected stay empty.
    ''' </summary>
    Private Sub ShowAll()
        Dim i As Short
        Dim c As Integer
        Dim s As String
        ' One row a channel, also when the number of units changes while the window is open.
        DG_1.RowCount = Header.Connect_Max + 1
        For i = 0 To Header.Connect_Max
            With DG_1.Rows(i)
                If Header.Connectflg(i) = False Then
                    For c = 0 To DG_1.ColumnCount - 1
                        .Cells(c).Value = Nothing
                    Next
                Else
                    .Cells(0).Value = Header.Ch_Name(i)

                    If (CLng(DataRD(i, 132)) And 512) <> 0 Then
                        .Cells(1).Value = "Er10"
                    ElseIf (CLng(DataRD(i, 132)) And 1) <> 0 Then
                        .Cells(1).Value = "Er1"
                    ElseIf (CLng(DataRD(i, 132)) And 2) <> 0 Then
                        .Cells(1).Value = "Er2"
                    Else
                        .Cells(1).Value = ItemText(i, 119)
                    End If
                    .Cells(2).Value = ItemText(i, 122)
                    .Cells(3).Value = ItemText(i, 120)
                    s = ItemText(i, 121)
                    If s <> "" And s <> "0.0" Then s = "-" & s
                    .Cells(4).Value = s
                    If DataKB(i, 125) Or Val(DataRD(i, 125)) = 0 Then
                        .Cells(5).Value = ""
                    Else
                        .Cells(5).Value = Val(DataRD(i, 125))
                    End If

                    If (STATUS2(i) And run_bit) <> 0 Then
                        s = "RUN"
                    ElseIf (STATUS2(i) And Pend_bit) <> 0 Then
                        s = "P.End"
                    Else
                        s = "STOP"
                    End If
                    If (STATUS2(i) And hold_bit) <> 0 Then s &= " HOLD"
                    If (STATUS2(i) And wait_bit) <> 0 Then s &= " WAIT"
                    .Cells(6).Value = s

                    s = ""
                    If (STATUS(i) And 4) <> 0 Then s &= " EV1"
                    If (STATUS(i) And 8) <> 0 Then s &= " EV2"
                    If (STATUS(i) And 2048) <> 0 Then s &= " HB"
                    If (STATUS(i) And 4096) <> 0 Then s &= " LP"
                    .Cells(7).Value = s.Trim
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Text of monitor column col of channel i with the channel's own decimal point (MakeText2
    ''' takes the item number, col + 1); empty while the value is not read, as on the main screen.
    ''' </summary>
    Private Function ItemText(ByVal i As Short, ByVal col As Short) As String
        If onlining_error(i) Or DataKB(i, col) Then Return ""
        Return MakeText2(i, col + 1, DataRD(i, col))
    End Function

End Class
