''' <summary>
''' One serial line to the controllers: frames a request in the selected protocol (0 the controllers'
''' ASCII protocol, 2 Modbus ASCII, 3 Modbus RTU), sends it and hands back the reply frame.
''' </summary>
Public Class STDComm
    Private ReadOnly sp As New SerialPort("COM1", 9600, Parity.Even, 7, StopBits.One)
    Private ReadOnly lk As New Object
    Private last As String = ""

    Public Property TimeOut As Integer = 800        'ms each attempt waits for the whole reply
    Public Property Sendwait As Integer             'ms before each transmission
    Public Property SelectProtocol As Integer       '0, 2 or 3; any other value frames as 0
    Public Property ComMsgCheck As Boolean          'check the reply's checksum and address
    Public Property EventsCheck As Boolean          'no events are raised; kept for the callers

    Public Sub New()
        sp.Encoding = Text.Encoding.GetEncoding(28591)  'one char per byte
    End Sub

    Public Property Port As String
        Get
            Return sp.PortName
        End Get
        Set(value As String)
            Dim o As Boolean = sp.IsOpen
            sp.Close()
            sp.PortName = value
            If o Then PortOpen()
        End Set
    End Property

    Public Property BaudRate As String
        Get
            Return sp.BaudRate.ToString
        End Get
        Set(value As String)
            sp.BaudRate = CInt(value)
        End Set
    End Property

    Public Property DataBit As String
        Get
            Return sp.DataBits.ToString
        End Get
        Set(value As String)
            sp.DataBits = CInt(value)
        End Set
    End Property

    Public Property Parity As Parity
        Get
            Return sp.Parity
        End Get
        Set(value As Parity)
            sp.Parity = value
        End Set
    End Property

    Public Property StopBit As StopBits
        Get
            Return sp.StopBits
        End Get
        Set(value As StopBits)
            sp.StopBits = value
        End Set
    End Property

    ''' <summary>Opens the port with the current settings; True when it is open.</summary>
    Public Function PortOpen() As Boolean
        Try
            If Not sp.IsOpen Then sp.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub PortClose()
        sp.Close()
    End Sub

    ' The buffer clears are quiet on a failing line: the exchange that follows reports it (8021).
    Public Sub RecvBufClear()
        Try
            If sp.IsOpen Then sp.DiscardInBuffer()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SendBufClear()
        Try
            If sp.IsOpen Then sp.DiscardOutBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the request up to Rtry times (at least once) until a whole reply arrives, and returns that
    ''' reply frame: protocol 0 from ACK/NAK through ETX, Modbus ASCII from ":" through CR LF, Modbus
    ''' RTU one char per byte with the CRC. "" when no unit answers. Raises 8018 on a closed port and
    ''' 8021 when the line fails.
    ''' </summary>
    Public Function RWcomm(ByVal sAdr As String, ByVal sSub As String, ByVal sCmd As String, ByVal sKmk As String, ByVal sData As String, ByVal Rtry As Integer, ByVal Dtnum As String, ByVal Bnum As String) As String
        SyncLock lk
            last = ""
            If Not sp.IsOpen Then Err.Raise(8018, "DorreZo.STDComm", "Port not open")
            Dim q As String = Request(sAdr, sSub, sCmd, sKmk, sData, Dtnum)
            For i As Integer = 1 To Math.Max(Rtry, 1)
                Try
                    Thread.Sleep(Sendwait)
                    sp.DiscardInBuffer()
                    sp.Write(q)
                    Dim r As String = "", t As Date = Now.AddMilliseconds(TimeOut)
                    Do While Now < t
                        sp.ReadTimeout = Math.Max(1, CInt((t - Now).TotalMilliseconds))
                        r &= ChrW(sp.ReadByte())
                        Dim f As String = Reply(r)
                        If f Is Nothing Then Continue Do
                        If ComMsgCheck AndAlso Not Valid(f, q) Then Exit Do
                        last = f
                        Return f
                    Loop
                Catch ex As TimeoutException
                Catch ex As Exception
                    Err.Raise(8021, "DorreZo.STDComm", ex.Message)
                End Try
            Next
            Return ""
        End SyncLock
    End Function

    ''' <summary>Data word DataNo (from 1) of RecvData, or of the last reply, as 4 hex digits; "" past the data.</summary>
    Public Function GetNData(Optional ByVal RecvData As String = Nothing, Optional ByVal DataNo As Integer = 1) As String
        SyncLock lk
            Dim t As String = If(RecvData, last), h As Integer = 8, e As Integer = 3
            Select Case SelectProtocol
                Case 2
                    h = 7 : e = 4
                Case 3
                    t = String.Concat(t.Select(Function(c) AscW(c).ToString("X2")))
                    h = 6 : e = 4
            End Select
            If 4 * DataNo > t.Length - h - e Then Return ""
            Return t.Substring(h + 4 * (DataNo - 1), 4)
        End SyncLock
    End Function

    ' Modbus: a one-char address Chr(32 + n) is unit n = slave n + 1; two chars are the slave in hex.
    ' " " and "$" read (03), "P" writes (06), other commands go out as the function code. Bnum is not sent.
    Private Function Request(sAdr As String, sSub As String, sCmd As String, sKmk As String, sData As String, Dtnum As String) As String
        Dim n As String = If(Dtnum Like "[0-9A-F][0-9A-F][0-9A-F][0-9A-F]", Dtnum, "0001")
        If SelectProtocol <> 2 AndAlso SelectProtocol <> 3 Then
            Dim b As String = sAdr & sSub & sCmd & sKmk & If(sCmd = "$", n, sData)
            Return Chr(2) & b & Sum(b).ToString("X2") & Chr(3)
        End If
        Dim f As String
        Select Case sCmd
            Case " ", "$" : f = "03"
            Case "P" : f = "06"
            Case Else : f = sCmd
        End Select
        Dim m As String = If(sAdr.Length = 1, (AscW(sAdr) - 31).ToString("X2"), sAdr) & f & sKmk & If(f = "06", sData, n)
        If SelectProtocol = 2 Then Return ":" & m & Sum(Bytes(m)).ToString("X2") & vbCrLf
        m = Bytes(m)
        Dim c As Integer = Crc(m)
        Return m & ChrW(c And &HFF) & ChrW(c >> 8)
    End Function

    ' The whole reply frame at the end of what came in so far, or Nothing.
    Private Function Reply(r As String) As String
        Select Case SelectProtocol
            Case 2
                Dim i As Integer = r.IndexOf(":")
                If i >= 0 AndAlso r.EndsWith(vbLf) Then Return r.Substring(i)
            Case 3
                If r.Length < 5 Then Return Nothing
                Dim fn As Integer = AscW(r(1))
                Dim n As Integer = If((fn And &H80) <> 0, 5, If(fn = 3, 5 + AscW(r(2)), 8))
                If r.Length >= n Then Return r.Substring(0, n)
            Case Else
                Dim i As Integer = r.IndexOfAny({Chr(6), Chr(21)})
                If i >= 0 AndAlso r.EndsWith(Chr(3)) Then Return r.Substring(i)
        End Select
        Return Nothing
    End Function

    Private Function Valid(f As String, q As String) As Boolean
        Select Case SelectProtocol
            Case 2
                Return Sum(Bytes(f.Substring(1, f.Length - 3))) = 0 AndAlso f.Substring(1, 2) = q.Substring(1, 2)
            Case 3
                Return Crc(f) = 0 AndAlso f(0) = q(0)
            Case Else
                Return Sum(f.Substring(1, f.Length - 4)).ToString("X2") = f.Substring(f.Length - 3, 2) AndAlso f(1) = q(1)
        End Select
    End Function

    ' Two's complement of the low byte of the char sum: the protocol 0 checksum, and the Modbus LRC over bytes.
    Private Shared Function Sum(s As String) As Integer
        Return -s.Sum(Function(c) AscW(c)) And &HFF
    End Function

    ' Hex text to one char per byte.
    Private Shared Function Bytes(h As String) As String
        Dim r As String = ""
        For i As Integer = 0 To h.Length - 2 Step 2
            r &= ChrW(Convert.ToInt32(h.Substring(i, 2), 16))
        Next
        Return r
    End Function

    ' Modbus CRC-16 (A001h, start FFFFh) over one byte per char; 0 over a frame that ends in its CRC.
    Private Shared Function Crc(s As String) As Integer
        Dim c As Integer = &HFFFF
        For Each ch As Char In s
            c = c Xor AscW(ch)
            For k As Integer = 1 To 8
                c = If((c And 1) <> 0, (c >> 1) Xor &HA001, c >> 1)
            Next
        Next
        Return c
    End Function
End Class
