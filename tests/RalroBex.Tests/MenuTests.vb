''' <summary>The main window's menus and panels.</summary>
<Collection("program")>
Public Class MenuTests
    Private ReadOnly run As ProgramRun

    Public Sub New(run As ProgramRun)
        Me.run = run
    End Sub

    <Fact>
    Public Sub ChannelNameIsSavedShownAndReadAtStart()
        ' Renamed twice in one run.
        For Each name As String In {"Oven B", "Oven C"}
            ' The name dialog is modal inside the menu click, so the tick hook, which also runs
            ' inside the program's own message loops, types the name and presses OK once the
            ' dialog is open.
            Ui.OnTick = Sub()
                            If Application.OpenForms.OfType(Of SubDisp_Name).Any() Then
                                P.Forms.SubDisp_Name.Controls.Find("MyText1", True)(0).Text = name
                                P.Forms.SubDisp_Name.OK.PerformClick()
                            End If
                        End Sub
            Ui.Run(Sub()
                       P.Forms.MainDisp.ChannelToolStripMenuItem.PerformClick()
                       ' Cleared as soon as the click returns, so the hook stops acting on later
                       ' name dialogs.
                       Ui.OnTick = Sub()
                                   End Sub
                       ' Item 1 of the channel list is the renamed channel; renaming it twice
                       ' checks that a second save replaces the first.
                       Assert.Equal(name, P.Forms.MainDisp.Cmb_CH.Items(1))
                   End Sub)
        Next
        Ui.Run(Sub()
                   ' Clearing the in-memory name and reading the name file again shows the last
                   ' name was saved, while channel 0 keeps No.00.
                   Ch_Name(1) = Nothing
                   ReadNameFile()
                   Assert.Equal({"No.00", "Oven C"}, {Ch_Name(0), Ch_Name(1)})
               End Sub)
    End Sub

    <Fact>
    Public Sub AllChannelsShowsEachUnitsValues()
        Ui.Run(Sub()
                   P.Forms.MainDisp.AllChannel_ToolStripMenuItem.PerformClick()
                   Dim g As DataGridView = P.Forms.Sub_AllDisp.DG_1
                   ' Rows 0 and 1 are units 0 and 1; 253 and 180 are the register 0100 values that
                   ' ProgramRun's start file gives them.
                   Assert.True(Ui.Wait(Function() CStr(g.Rows(0).Cells(1).Value) = "253" AndAlso CStr(g.Rows(1).Cells(1).Value) = "180"))
                   P.Forms.Sub_AllDisp.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LoggingWritesALinePerChannelPerTick()
        Dim fn As String = IO.Path.GetTempFileName()
        Ui.Run(Sub()
                   P.Forms.MainDisp.LogStart(fn)
                   ' A condition that never holds makes Wait pump messages for the full 2500 ms,
                   ' so the log runs over several ticks.
                   Ui.Wait(Function() False, 2500)
                   P.Forms.MainDisp.mnu_Stop.PerformClick()
               End Sub)
        ' Lines are grouped by their first field, one group per logged tick.
        Dim ticks = File.ReadAllLines(fn).GroupBy(Function(l) l.Split(","c)(0)).ToList()
        Assert.NotEmpty(ticks)
        ' Each tick's first line must be channel No.00 with -7.8 in field 5, and Count - 1 = 1
        ' means exactly two lines per tick, one per unit.
        Assert.All(ticks, Sub(t) Assert.Equal({"No.00", "-7.8", "1"}, {t.First().Split(","c)(1), t.First().Split(","c)(5), CStr(t.Count() - 1)}))
    End Sub

    <Fact>
    Public Sub AlarmFromTheUnitLandsInTheHistory()
        Ui.Run(Sub()
                   Dim alarm As String = RalroBex.My.Resources.Subalarm_msg059 & RalroBex.My.Resources.Subalarm_msg064
                   Dim dir As String = IO.Path.Combine(RalroBex.My.MyProject.Application.Info.DirectoryPath, "History")
                   ' Waits up to the default 30 s for the alarm text to reach a file in the
                   ' History folder beside the program, then checks the error list shows it in
                   ' column 3.
                   Assert.True(Ui.Wait(Function() Directory.Exists(dir) AndAlso Directory.GetFiles(dir).Any(Function(f) File.ReadAllText(f).Contains(alarm))))
                   P.Forms.MainDisp.CommunincationErrorInformationToolStripMenuItem.PerformClick()
                   Assert.Contains(P.Forms.Sub_error.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(3).Value) = alarm)
                   P.Forms.Sub_error.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheMarkedItems()
        Dim fn As String = IO.Path.GetTempFileName()
        Ui.Run(Sub() P.Forms.MainDisp.ExportCsv(fn))
        ' The export is read as Shift-JIS; its first line is the channel name.
        Dim lines As String() = File.ReadAllLines(fn, Text.Encoding.GetEncoding("Shift-JIS"))
        Assert.Equal("No.00", lines(0))
        Ui.Run(Sub()
                   Dim m As MainDisp = P.Forms.MainDisp
                   ' Items 0 to 117 whose BtnExport flag is set, in order, each as button text,
                   ' value text and label text joined by commas.
                   Dim marked = Enumerable.Range(0, 118).Where(Function(i) BtnExport(i)).Select(Function(i) m.BCSBut(i).Text & "," & m.BCSText(i).Text & "," & m.BCSLbl(i).Text)
                   Assert.Equal(marked, lines.Skip(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadAtTheNextStart()
        Ui.Run(Sub()
                   ' The timeout is zeroed in memory between save and reload, so only the stored
                   ' value can give 1500; the original is saved back afterwards.
                   Dim saved As Short = PortPr.TimeOut
                   PortPr.TimeOut = 1500
                   Header.Comchk.savecomset1()
                   PortPr.TimeOut = 0
                   Header.Comchk.getcomproperty()
                   Assert.Equal(1500S, PortPr.TimeOut)
                   PortPr.TimeOut = saved
                   Header.Comchk.savecomset1()
               End Sub)
    End Sub

    <Fact>
    Public Sub SensorCalculatorGivesTheCoefficient()
        Dim result As String = Nothing
        Ui.OnTick = Sub()
                        Dim f As Subdisp_sensor = P.Forms.Subdisp_sensor
                        ' Result Is Nothing lets the hook fill the dialog only once, on the first
                        ' tick it is visible.
                        If f.Visible AndAlso result Is Nothing Then
                            ' A line through (10, 12) and (60, 112) has slope 100 / 50 = 2 and
                            ' offset 12 - 2 × 10 = -8, the two values expected below.
                            f.ten1txb.Text = "10" : f.ten2txb.Text = "60" : f.ten1txb2.Text = "12" : f.ten2txb2.Text = "112"
                            f.outputbut.PerformClick()
                            result = f.sensorkeisuutxb.Text & " " & f.sensorhoseitxb.Text
                            f.cancelbut.PerformClick()
                        End If
                    End Sub
        ' The assertion relies on the hook having run and cancelled the dialog while this click
        ' was in progress.
        Ui.Run(Sub() P.Forms.MainDisp.SensorToolStripMenuItem.PerformClick())
        Ui.OnTick = Sub()
                    End Sub
        Assert.Equal("2 -8", result)
    End Sub
End Class
