''' <summary>
''' The controller stand-in on a serial line for tests: UnitSim with n units (and an optional start
''' file) behind socat, on a pty linked at Port, COM1 in a new temp folder. Dispose stops it.
''' </summary>
Public Class SimLine
    Implements IDisposable
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly Port As String = IO.Path.Combine(Folder, "COM1")
    Private ReadOnly socat As Process

    Public Sub New(n As Integer, Optional start As String = "")
        Directory.CreateDirectory(Folder)
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UnitSim.exe")
        socat = Process.Start(New ProcessStartInfo("socat", $"pty,link={Port},raw,echo=0 ""EXEC:mono {exe} {n} {start}""") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            If File.Exists(Port) Then Exit For
            Thread.Sleep(50)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        socat.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class
