' Stand-in for the chart library the program was built with (not available): a trend chart that
' draws the values it is given over time, one line per channel, with the channel names beside it.
Public Class Graph
    Inherits UserControl

    ''' <summary>
    ''' Seconds shown on the time axis; older samples are dropped.
    ''' </summary>
    Public Const Span As Integer = 600
    ''' <summary>
    ''' Scale and shown channels. Nothing is drawn while it is Nothing.
    ''' </summary>
    Public SystemInfor As GraphSystemInfor

    Private ReadOnly Names(94) As String
    Private ReadOnly Times As New List(Of Date)
    Private ReadOnly Values As New List(Of Single())
    Private Shared ReadOnly LineColors() As Color = {Color.Red, Color.Blue, Color.Green, Color.DarkOrange, Color.Purple,
                                                     Color.Brown, Color.Magenta, Color.Teal, Color.Olive, Color.Navy}

    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
        BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Sets the name shown for channel i (0 to 94).
    ''' </summary>
    Public Sub ChangeDeviceName(ByVal i As Integer, ByVal name As String)
        Names(i) = name
        Invalidate()
    End Sub

    ''' <summary>
    ''' Adds one sample taken at time: v(0 to 94) holds the value of each channel, Single.NaN where
    ''' a channel has none.
    ''' </summary>
    Public Sub AddValues(ByVal time As Date, ByVal v() As Single)
        Times.Add(time)
        Values.Add(v)
        Do While (time - Times(0)).TotalSeconds > Span
            Times.RemoveAt(0)
            Values.RemoveAt(0)
        Loop
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Plot area: value labels on the left, time labels below, names on the right.
        Dim r As New Rectangle(60, 10, Width - 220, Height - 40)
        If SystemInfor Is Nothing OrElse r.Width < 10 OrElse r.Height < 10 Then Exit Sub
        Dim g As Graphics = e.Graphics
        Dim lo As Single = SystemInfor.ScaleLow
        Dim hi As Single = SystemInfor.ScaleHigh
        If hi <= lo Then hi = lo + 1
        Dim tEnd As Date = If(Times.Count > 0, Times(Times.Count - 1), Date.Now)
        Dim k, n, ch As Integer
        Dim row As Integer = 0

        ' Value axis in five divisions, time axis in six, the newest sample at the right edge.
        For k = 0 To 5
            Dim y As Single = r.Bottom - k * r.Height / 5.0F
            g.DrawLine(Pens.LightGray, r.Left, y, r.Right, y)
            g.DrawString((lo + k * (hi - lo) / 5).ToString("0.0"), Font, Brushes.Black, 2, y - 7)
        Next
        For k = 0 To 6
            Dim x As Single = r.Left + k * r.Width / 6.0F
            g.DrawLine(Pens.LightGray, x, r.Top, x, r.Bottom)
            g.DrawString(tEnd.AddSeconds(Span * (k - 6) / 6).ToString("HH:mm:ss"), Font, Brushes.Black, x - 24, r.Bottom + 4)
        Next
        g.DrawRectangle(Pens.Black, r)

        For ch = 0 To 94
            If Not SystemInfor.ChannelVisible(ch) Then Continue For
            Using p As New Pen(LineColors(ch Mod LineColors.Length), 2)
                Dim last As PointF
                Dim has As Boolean = False
                For n = 0 To Times.Count - 1
                    Dim v As Single = Values(n)(ch)
                    If Single.IsNaN(v) Then
                        has = False
                        Continue For
                    End If
                    ' A value outside the scale is drawn on its edge.
                    Dim pt As New PointF(r.Right - CSng((tEnd - Times(n)).TotalSeconds) * r.Width / Span,
                                         r.Bottom - (Math.Min(Math.Max(v, lo), hi) - lo) * r.Height / (hi - lo))
                    If has Then g.DrawLine(p, last, pt)
                    last = pt
                    has = True
                Next
                ' Name and newest value of each channel that has one.
                If has Then
                    g.DrawLine(p, r.Right + 8, r.Top + row * 16 + 7, r.Right + 24, r.Top + row * 16 + 7)
                    g.DrawString(Names(ch) & "  " & Values(Times.Count - 1)(ch).ToString, Font, Brushes.Black, r.Right + 28, r.Top + row * 16)
                    row += 1
                End If
            End Using
        Next
    End Sub

End Class
