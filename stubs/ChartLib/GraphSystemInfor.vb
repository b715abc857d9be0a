' Stand-in for the chart library the program was built with (not available): the chart's settings,
' kept in GraphSystem.xml beside the program.
Public Class GraphSystemInfor

    ''' <summary>
    ''' Which channels (0 to 94) the chart draws.
    ''' </summary>
    Public ChannelVisible(94) As Boolean
    ''' <summary>
    ''' Bottom and top of the value axis.
    ''' </summary>
    Public ScaleLow As Single = 0
    Public ScaleHigh As Single = 500

    Private ReadOnly FileName As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GraphSystem.xml")

    ''' <summary>
    ''' Starts with every channel shown, then takes the saved settings when the file exists.
    ''' </summary>
    Public Sub New()
        Dim i As Integer
        For i = 0 To 94
            ChannelVisible(i) = True
        Next
        If Not IO.File.Exists(FileName) Then Exit Sub

        Dim doc As New Xml.XmlDocument
        doc.Load(FileName)
        ScaleLow = Xml.XmlConvert.ToSingle(doc.DocumentElement("ScaleLow").InnerText)
        ScaleHigh = Xml.XmlConvert.ToSingle(doc.DocumentElement("ScaleHigh").InnerText)
        ' One character per channel: "1" shown, "0" hidden.
        Dim s As String = doc.DocumentElement("ChannelVisible").InnerText
        For i = 0 To 94
            ChannelVisible(i) = (s(i) = "1"c)
        Next
    End Sub

    ''' <summary>
    ''' Writes the settings to GraphSystem.xml.
    ''' </summary>
    Public Sub XMLWrite()
        Dim s As String = ""
        For Each v As Boolean In ChannelVisible
            s &= If(v, "1", "0")
        Next
        Using w As Xml.XmlWriter = Xml.XmlWriter.Create(FileName, New Xml.XmlWriterSettings With {.Indent = True})
            w.WriteStartElement("GraphSystemInfor")
            w.WriteElementString("ScaleLow", Xml.XmlConvert.ToString(ScaleLow))
            w.WriteElementString("ScaleHigh", Xml.XmlConvert.ToString(ScaleHigh))
            w.WriteElementString("ChannelVisible", s)
            w.WriteEndElement()
        End Using
    End Sub

End Class
