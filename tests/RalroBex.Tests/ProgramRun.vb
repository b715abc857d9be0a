<Assembly: CollectionBehavior(DisableTestParallelization:=True)>


''' <summary>
''' The program started as a user starts it, against the controller stand-in with two units: the start
''' form, then OK in the settings dialog with 2 units on port COM1 (the stand-in's link in the working
''' folder); ready once both units are read.
''' </summary>
Public Class ProgramRun
    Implements IDisposable
    Public ReadOnly Line As SimLine

    Public Sub New()
        Dim start As String = IO.Path.GetTempFileName()
        File.WriteAllLines(start, {"0,0100,253", "0,0103,300", "0,006E,1370", "0,006F,-200", "0,010D,4", "0,0102,78", "0,0002,4",
                                   "1,0100,180", "1,0103,200", "1,006E,1370", "1,006F,-200"})
        Line = New SimLine(2, start)
        Directory.SetCurrentDirectory(Line.Folder)
        Ui.Run(Sub()
                   Dim s As New SplashScreen1
                   s.Show()
                   Ui.Wait(Function() P.Forms.SubDisp_Com.Visible)
                   P.Forms.SubDisp_Com.numMaxConnect.Value = 2
                   P.Forms.SubDisp_Com.CB_1.Checked = False
                   P.Forms.SubDisp_Com.BtnOk.PerformClick()
                   If Not Ui.Wait(Function() downloaded_flag(0) AndAlso downloaded_flag(1) AndAlso (MonStat And &H10) = 0) Then
                       Throw New Exception($"The program is not ready: {P.Forms.MainDisp.Cmb_CH.Items.Count} channels listed, units uploaded {downloaded_flag(0)} {downloaded_flag(1)}")
                   End If
               End Sub)
    End Sub

    ''' <summary>The value that unit n holds in register kmk, read over the program's line.</summary>
    Public Function UnitValue(n As Integer, kmk As String) As Integer
        Dim v As Integer
        Ui.Run(Sub()
                   Header.Timer_SS(0)
                   Header.Comchk.SendDT(Chr(32 + n), " ", " ", kmk, "", 2, "0001", "02")
                   v = CInt(Val("&H" & BCSPort.GetNData(, 1)))
                   Header.Timer_SS(1)
               End Sub)
        Return v
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub() P.Forms.MainDisp.tmMain.Stop())
        Line.Dispose()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramRun)
End Class
