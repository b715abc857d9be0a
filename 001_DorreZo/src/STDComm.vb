''' <summary>
''' One serial line to the controllers: frames a request in the selected protocol (0 the controllers'
''' ASCII protocol, 2 Modbus ASCII, 3 Modbus RTU), sends it and hands back the reply frame.
''' </summary>
Public Class STDComm
    Private ReadOnly sp As New SerialPort("COM1", 9600, Parity.Even, 7, StopBits.One)
    Private ReadOnly exchangeLock As New Object
    Private lastReply As String = ""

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
            Dim wasOpen As Boolean = sp.IsOpen
            sp.Close()
            sp.PortName = value
            If wasOpen Then PortOpen()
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
        SyncLock exchangeLock
            lastReply = ""
            If Not sp.IsOpen Then Err.Raise(8018, "DorreZo.STDComm", "Port not open")
            Dim query As String = Request(sAdr, sSub, sCmd, sKmk, sData, Dtnum)
            For i As Integer = 1 To Math.Max(Rtry, 1)
                Try
                    Thread.Sleep(Sendwait)
                    sp.DiscardInBuffer()
                    sp.Write(query)
                    Dim received As String = "", deadline As Date = Now.AddMilliseconds(TimeOut)
                    Do While Now < deadline
                        sp.ReadTimeout = Math.Max(1, CInt((deadline - Now).TotalMilliseconds))
                        received &= ChrW(sp.ReadByte())
                        Dim frame As String = Reply(received)
                        If frame Is Nothing Then Continue Do
                        If ComMsgCheck AndAlso Not Valid(frame, query) Then Exit Do
                        lastReply = frame
                        Return frame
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
        SyncLock exchangeLock
            Dim frame As String = If(RecvData, lastReply), head As Integer = 8, tail As Integer = 3
            Select Case SelectProtocol
                Case ProtStat._DTComOLD
                    head = 7 : tail = 4
                Case ProtStat._DTCom
                    frame = String.Concat(frame.Select(Function(c) AscW(c).ToString("X2")))
                    head = 6 : tail = 4
            End Select
            If 4 * DataNo > frame.Length - head - tail Then Return ""
            Return frame.Substring(head + 4 * (DataNo - 1), 4)
        End SyncLock
    End Function

    ' Modbus: a one-char address Chr(32 + n) is unit n = slave n + 1; two chars are the slave in hex.
    ' " " and "$" read (03), "P" writes (06), other commands go out as the function code. Bnum is not sent.
    Private Function Request(sAdr As String, sSub As String, sCmd As String, sKmk As String, sData As String, Dtnum As String) As String
        Dim count As String = If(Dtnum Like "[0-9A-F][0-9A-F][0-9A-F][0-9A-F]", Dtnum, "0001")
        If SelectProtocol <> ProtStat._DTComOLD AndAlso SelectProtocol <> ProtStat._DTCom Then
            Dim body As String = sAdr & sSub & sCmd & sKmk & If(sCmd = "$", count, sData)
            Return Chr(2) & body & Sum(body).ToString("X2") & Chr(3)
        End If
        Dim functionCode As String
        Select Case sCmd
            Case " ", "$" : functionCode = "03"
            Case "P" : functionCode = "06"
            Case Else : functionCode = sCmd
        End Select
        Dim message As String = If(sAdr.Length = 1, (AscW(sAdr) - 31).ToString("X2"), sAdr) & functionCode & sKmk & If(functionCode = "06", sData, count)
        If SelectProtocol = ProtStat._DTComOLD Then Return ":" & message & Sum(Bytes(message)).ToString("X2") & vbCrLf
        message = Bytes(message)
        Dim check As Integer = Crc(message)
        Return message & ChrW(check And &HFF) & ChrW(check >> 8)
    End Function

    ' The whole reply frame at the end of what came in so far, or Nothing.
    Private Function Reply(received As String) As String
        Select Case SelectProtocol
            Case ProtStat._DTComOLD
                Dim i As Integer = received.IndexOf(":")
                If i >= 0 AndAlso received.EndsWith(vbLf) Then Return received.Substring(i)
            Case ProtStat._DTCom
                If received.Length < 5 Then Return Nothing
                Dim fn As Integer = AscW(received(1))
                Dim length As Integer = If((fn And &H80) <> 0, 5, If(fn = 3, 5 + AscW(received(2)), 8))
                If received.Length >= length Then Return received.Substring(0, length)
            Case Else
                Dim i As Integer = received.IndexOfAny({Chr(6), Chr(21)})
                If i >= 0 AndAlso received.EndsWith(Chr(3)) Then Return received.Substring(i)
        End Select
        Return Nothing
    End Function

    Private Function Valid(frame As String, query As String) As Boolean
        Select Case SelectProtocol
            Case ProtStat._DTComOLD
                Return Sum(Bytes(frame.Substring(1, frame.Length - 3))) = 0 AndAlso frame.Substring(1, 2) = query.Substring(1, 2)
            Case ProtStat._DTCom
                Return Crc(frame) = 0 AndAlso frame(0) = query(0)
            Case Else
                Return Sum(frame.Substring(1, frame.Length - 4)).ToString("X2") = frame.Substring(frame.Length - 3, 2) AndAlso frame(1) = query(1)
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
