' Stand-in for the temperature controllers this machine lacks (not a rebuild of them): units 0..N-1
' on one line. Requests come on standard input and replies go to standard output, one char per byte.
' The framing of each request is told by its first byte: STX the controllers' ASCII protocol, ":"
' Modbus ASCII, anything else an 8-byte Modbus RTU frame. Each unit keeps a 16-bit value per item
' (register), 0 or as in the start file. Unit n answers protocol 0 address Chr(32 + n) and Modbus
' slave n + 1; other addresses and bad checksums get no answer.
' Usage: mono UnitSim.exe N [start file of "unit,item,value" lines, item 4 hex digits, value decimal]
Module UnitSim
    Private N As Integer
    Private ReadOnly Mem As New Dictionary(Of Integer, Integer)
    Private ReadOnly Inp As Stream = Console.OpenStandardInput()
    Private ReadOnly Outp As Stream = Console.OpenStandardOutput()

    Sub Main(args As String())
        N = CInt(args(0))
        If args.Length > 1 AndAlso args(1) <> "" Then
            For Each l As String In File.ReadAllLines(args(1))
                Dim p As String() = l.Split(","c)
                If p.Length = 3 Then Mem(CInt(p(0)) * 65536 + Convert.ToInt32(p(1), 16)) = CInt(p(2)) And &HFFFF
            Next
        End If
        Do
            Dim a As Integer = Take(), b As Integer = Take(), r As String
            If a = 2 AndAlso b >= 32 Then
                r = Proto0(ChrW(b) & Upto(3))
            ElseIf a = 58 AndAlso b >= 32 Then
                Dim f As String = Bytes((ChrW(b) & Upto(10)).TrimEnd(ChrW(13)))
                r = If(Sum(f) = 0, Modbus(f.Remove(f.Length - 1)), "")
                If r <> "" Then r = ":" & Hex(r & ChrW(Sum(r))) & vbCrLf
            Else
                Dim f As String = ChrW(a) & ChrW(b)
                For i As Integer = 1 To 6
                    f &= ChrW(Take())
                Next
                r = If(Crc(f) = 0, Modbus(f.Remove(6)), "")
                Dim c As Integer = Crc(r)
                If r <> "" Then r &= ChrW(c And &HFF) & ChrW(c >> 8)
            End If
            If r <> "" Then
                Outp.Write(r.Select(Function(c) CByte(AscW(c))).ToArray(), 0, r.Length)
                Outp.Flush()
            End If
        Loop
    End Sub

    ' adr sub cmd item4 [data4 | count4] cks2; " " read, "P" write, "$" block read, else NAK "1".
    Private Function Proto0(f As String) As String
        Dim u As Integer = AscW(f(0)) - 32
        If u >= N OrElse Sum(f.Remove(f.Length - 2)).ToString("X2") <> f.Substring(f.Length - 2) Then Return ""
        Dim k As Integer = u * 65536 + Convert.ToInt32(f.Substring(3, 4), 16), a As String, h As String = Chr(6)
        Select Case f(2)
            Case " "c
                a = f.Remove(7) & Peek(k).ToString("X4")
            Case "P"c
                Mem(k) = Convert.ToInt32(f.Substring(7, 4), 16)
                a = f(0)
            Case "$"c
                a = f.Remove(7)
                For i As Integer = 0 To Convert.ToInt32(f.Substring(7, 4), 16) - 1
                    a &= Peek(k + i).ToString("X4")
                Next
            Case Else
                h = Chr(21)
                a = f(0) & "1"
        End Select
        Return h & a & Sum(a).ToString("X2") & Chr(3)
    End Function

    ' slave fn reg2 value2 (one char per byte); 03 read, 06 write, else exception 01.
    Private Function Modbus(m As String) As String
        Dim u As Integer = AscW(m(0)) - 1
        If u < 0 OrElse u >= N Then Return ""
        Dim k As Integer = u * 65536 + AscW(m(2)) * 256 + AscW(m(3)), v As Integer = AscW(m(4)) * 256 + AscW(m(5))
        Select Case AscW(m(1))
            Case 3
                Dim r As String = m.Remove(2) & ChrW(2 * v)
                For i As Integer = 0 To v - 1
                    r &= ChrW(Peek(k + i) >> 8) & ChrW(Peek(k + i) And &HFF)
                Next
                Return r
            Case 6
                Mem(k) = v
                Return m
            Case Else
                Return m(0) & ChrW(AscW(m(1)) Or &H80) & ChrW(1)
        End Select
    End Function

    Private Function Peek(k As Integer) As Integer
        Dim v As Integer
        Mem.TryGetValue(k, v)
        Return v
    End Function

    ' Next input byte; the program ends with its input.
    Private Function Take() As Integer
        Dim c As Integer = Inp.ReadByte()
        If c < 0 Then End
        Return c
    End Function

    Private Function Upto(e As Integer) As String
        Dim s As String = "", c As Integer = Take()
        Do Until c = e
            s &= ChrW(c)
            c = Take()
        Loop
        Return s
    End Function

    ' Two's complement of the low byte of the char sum: the protocol 0 checksum, and the Modbus LRC.
    Private Function Sum(s As String) As Integer
        Return -s.Sum(Function(c) AscW(c)) And &HFF
    End Function

    Private Function Bytes(h As String) As String
        Dim r As String = ""
        For i As Integer = 0 To h.Length - 2 Step 2
            r &= ChrW(Convert.ToInt32(h.Substring(i, 2), 16))
        Next
        Return r
    End Function

    Private Function Hex(s As String) As String
        Return String.Concat(s.Select(Function(c) AscW(c).ToString("X2")))
    End Function

    Private Function Crc(s As String) As Integer
        Dim c As Integer = &HFFFF
        For Each ch As Char In s
            c = c Xor AscW(ch)
            For k As Integer = 1 To 8
                c = If((c And 1) <> 0, (c >> 1) Xor &HA001, c >> 1)
            Next
        Next
        Return c
    End Function
End Module
