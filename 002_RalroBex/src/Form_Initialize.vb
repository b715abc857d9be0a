''' <summary>
''' Loads the item tables at start-up.
''' </summary>
Module Form_Initialize

    ''' <summary>
    ''' Fills the Com_ tables from DataFile in the program folder. Line n + 1 (after the header) is
    ''' item n: Com_Xxx(n), DataRD column n - 1. Its Wrn field is Com_Wrn(n), the n-th item to write.
    ''' </summary>
    Public Sub ReadDataFile()
        Dim lines() As String = IO.File.ReadAllLines(IO.Path.Combine(My.Application.Info.DirectoryPath, DataFile))
        For i As Integer = 0 To AdrNo_all
            Dim f() As String = lines(i + 1).Split(","c)
            Com_Mno(i) = f(0)
            Com_Kmk(i) = f(1)
            Com_Sbt(i) = CShort(f(2))
            Com_Tbt(i) = CShort(f(3))
            Com_Min(i) = CShort(f(4))
            Com_Max(i) = CShort(f(5))
            Com_Skc(i) = CShort(f(6))
            Com_Wrn(i) = CShort(f(7))
            Com_ODt(i) = CShort(f(8))
        Next
    End Sub

    ''' <summary>
    ''' Reads the channel names that SubDisp_Name writes to DataFile1 (one quoted name per line);
    ''' a channel without a saved name is called as SubDisp_Name numbers it ("No.00").
    ''' </summary>
    Public Sub ReadNameFile()
        Dim h As Integer = FreeFile()
        For i As Integer = 0 To 94
            Ch_Name(i) = "No." & Format(i, "00")
        Next
        If Not IO.File.Exists(DataFile1) Then Exit Sub
        FileOpen(h, DataFile1, OpenMode.Input, OpenAccess.Read)
        For i As Integer = 0 To 94
            If EOF(h) Then Exit For
            Input(h, Ch_Name(i))
        Next
        FileClose(h)
    End Sub

End Module
