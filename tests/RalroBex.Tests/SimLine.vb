''' <summary>
''' The controller stand-in on a serial line for tests: UnitSim with n units (and an optional start
''' file) behind socat, on a pty linked at Port, COM1 in a new temp folder. [Stop] takes the line
''' away, Start brings it back with the start values; Dispose stops it.
''' </summary>
Public Class SimLine
    Implements IDisposable
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly Port As String = IO.Path.Combine(Folder, "COM1")
    Private ReadOnly args As String
    Private socat As Process

    Public Sub New(n As Integer, Optional start As String = "")
        Directory.CreateDirectory(Folder)
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UnitSim.exe")
        args = $"pty,link={Port},raw,echo=0 ""EXEC:mono {exe} {n} {start}"""
        Me.Start()
    End Sub

    Public Sub Start()
        socat = Process.Start(New ProcessStartInfo("socat", args) With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            If File.Exists(Port) Then Exit For
            Thread.Sleep(50)
        Next
    End Sub

    Public Sub [Stop]()
        socat.Kill()
        socat.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Stop()
        Directory.Delete(Folder, True)
    End Sub
End Class
