''' <summary>
''' Exercises STDComm against two units served by SimLine on a pty, once for each of protocols 0, 2
''' and 3. Each case opens the port, reads, writes and reads back, block-reads, then closes and
''' reopens. It then sends an unknown command, expecting that protocol's refusal reply character for
''' character, and addresses a missing unit with a short timeout, expecting an empty reply. A second
''' test expects PortOpen to return False for a path that does not exist.
''' </summary>
Public Class STDCommTests
    ' Units 0 and 1 over a pty: read, write and read back, block read, reopening (the program
    ' reopens for each exchange), reply to an unknown command, and no reply from unit 2, which is missing.
    <Theory>
    <InlineData(0, "X", ChrW(21) & "!1AE" & ChrW(3))>
    <InlineData(2, "07", ":02870176" & vbCrLf)>
    <InlineData(3, "07", ChrW(2) & ChrW(&H87) & ChrW(1) & ChrW(&H72) & ChrW(&H30))>
    Public Sub TalksToUnits(protocol As Integer, unknown As String, nak As String)
        Dim start As String = IO.Path.GetTempFileName()
        ' Unit 0's register 0100 starts at -200 and unit 1's register 0102 at 7.
        File.WriteAllLines(start, {"0,0100,-200", "1,0102,7"})
        Using line As New SimLine(2, start)
            Dim c As New STDComm With {.Port = line.Port, .SelectProtocol = protocol, .TimeOut = 3000, .ComMsgCheck = True}
            Assert.True(c.PortOpen())
            ' Units are addressed as Chr(32 + n): a space is unit 0 and "!" is unit 1.
            Assert.NotEqual("", c.RWcomm(" ", " ", " ", "0100", "", 1, "0001", "02"))
            ' -200 comes back as a 16-bit hex word: 65536 - 200 = 65336 = FF38.
            Assert.Equal("FF38", c.GetNData(, 1))
            Assert.NotEqual("", c.RWcomm("!", " ", "P", "0101", "012C", 1, "0001", "02"))
            c.RWcomm("!", " ", " ", "0101", "", 1, "0001", "02")
            Assert.Equal("012C", c.GetNData(, 1))
            c.RWcomm("!", " ", "$", "0100", "", 1, "0003", "06")
            ' A block read of 3 registers from 0100 on unit 1 gives 0000 (never set), 012C (the
            ' 300 just written) and 0007; a fourth slot is empty.
            Assert.Equal({"0000", "012C", "0007", ""}, {1, 2, 3, 4}.Select(Function(i) c.GetNData(, i)))
            c.PortClose()
            Assert.True(c.PortOpen())
            Assert.Equal(nak, c.RWcomm("!", " ", unknown, "0100", "", 1, "0001", "02"))
            c.TimeOut = 300
            ' Chr(34) is unit 2, which SimLine does not have, so no reply comes; the 300 ms
            ' timeout keeps the wait short.
            Assert.Equal("", c.RWcomm(Chr(34), " ", " ", "0100", "", 2, "0001", "02"))
            c.PortClose()
        End Using
        File.Delete(start)
    End Sub

    <Fact>
    Public Sub PortOpenFailsOnMissingPort()
        Assert.False(New STDComm With {.Port = IO.Path.Combine(IO.Path.GetTempPath(), "NoSuchCOM9")}.PortOpen())
    End Sub
End Class
