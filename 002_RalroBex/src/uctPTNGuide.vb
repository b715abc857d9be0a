''' <summary>
''' Rescales its child controls from their original layout on resize and draws a white guide grid
''' and the program pattern into picBox's image.
''' </summary>
Public Class uctPTNGuide
    ''' <summary>
    ''' Snapshot of a child control's original layout. The constructor fills only Left, Top, Width,
    ''' Height, FontSize, FontName and Name.
    ''' </summary>
    Friend Structure ControlPositionType
        Dim Left As Single                     ' コントロールの左座標
        Dim Top As Single                      ' コントロールの上座標
        Dim Width As Single                    ' コントロールの幅
        Dim Height As Single                   ' コントロールの高さ
        Dim FontSize As Single                 ' フォントの大きさ
        Dim FontName As String                 ' フォント
        Dim Fontcolor As Long
        Dim TextAlign As String
        Dim Text As String
        Dim Shape As String
        Dim order As Single
        Dim Name As String
        Dim Font As Font
    End Structure

    ''' <summary>
    ''' Limit_SH is the value drawn at the top of the image and Limit_SL the value drawn at its
    ''' bottom edge.
    ''' </summary>
    Public Structure HANI_SET      'スケール範囲設定値
        Dim Limit_SH As Single
        Dim Limit_SL As Single
    End Structure
    Public Structure PEN_USE       'グラフ線色設定値
        Dim Color As Color
        Dim Width As Single
        Dim SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
    End Structure
    ''' <summary>
    ''' Width and Height follow picBox's size. They are set in the constructor and on every resize,
    ''' and both drawing routines read them.
    ''' </summary>
    Public Structure IMAGE_PARA    'イメージパラメータ
        Dim Width As Single
        Dim Height As Single
        Dim WScale As Single
        Dim HScale As Single
        Dim WScl0 As Single
        Dim HScl0 As Single
        Dim UpScl As Single
        Dim DnScl As Single
        Dim HanGM As Single
    End Structure
    Public Structure GRAPH_PARA    'グラフ作画パラメータ
        Dim mlblColor As Color         'ラベルの色
        Dim mHani As HANI_SET
        Dim mPen As PEN_USE
        Dim mImage As IMAGE_PARA
        Dim mValue As Integer          '最終データ
        Dim mPMBt As Short             'プラスマイナスON/OFF
    End Structure
    Public Graph As GRAPH_PARA
    ''' <summary>
    ''' Bit &amp;H1 is set at the end of the constructor. Until then, SizeChanged events (for
    ''' example those raised inside InitializeComponent) return before m_uctF0 and the original size
    ''' exist.
    ''' </summary>
    Dim uctMonstat As Short
    Dim col_count As Short

    Private m_ControlPositions() As ControlPositionType
    ''' <summary>
    ''' Holds up to 17 entries, indexed in Me.Controls order. SizeChanged walks the controls in the
    ''' same order, so index n must describe the same control in both loops.
    ''' </summary>
    Private m_uctF0(16) As ControlPositionType
    ''' <summary>
    ''' Original size of the control, used as the divisor for every later resize.
    ''' </summary>
    Private m_uctWid As Single
    Private m_uctHei As Single

    Private bMap As Bitmap
    Private g As Graphics
    Private BPen As New Pen(Color.Black, 2)
    ''' <summary>
    ''' Setting the current value returns early without a redraw. Passing Repnt=False stores the
    ''' value without redrawing at all.
    ''' </summary>
    Public Property UpScale(Optional ByVal Repnt As Boolean = True) As Single
        Get
            UpScale = Graph.mHani.Limit_SH
        End Get
        Set(ByVal value As Single)
            If Graph.mHani.Limit_SH = value Then Exit Property
            Graph.mHani.Limit_SH = value
            If Repnt = True Then ZikuReCal()
        End Set
    End Property
    Public Property DnScale(Optional ByVal Repnt As Boolean = True) As Single
        Get
            DnScale = Graph.mHani.Limit_SL
        End Get
        Set(ByVal value As Single)
            If Graph.mHani.Limit_SL = value Then Exit Property
            Graph.mHani.Limit_SL = value
            If Repnt = True Then ZikuReCal()
        End Set
    End Property
    ''' <summary>
    ''' Same as UpScale: the upper limit of the scale.
    ''' </summary>
    Public WriteOnly Property SetValue(Optional ByVal Repnt As Boolean = True) As Single
        Set(ByVal value As Single)
            UpScale(Repnt) = value
        End Set
    End Property

    ''' <summary>
    ''' The setter always repaints, even when the color is unchanged.
    ''' </summary>
    Public Property pColor(ByVal Index As Integer) As Color
        Get
            pColor = Graph.mPen.Color
        End Get
        Set(ByVal value As Color)
            Graph.mPen.Color = value
            ZikuReCal()
        End Set
    End Property
    Public WriteOnly Property pWidth(Optional ByVal Repnt As Boolean = True) As Single
        Set(ByVal value As Single)
            If Graph.mPen.Width = value Then Exit Property
            Graph.mPen.Width = value
            If Repnt = True Then ZikuReCal()
        End Set
    End Property
    Public WriteOnly Property pSmooth(Optional ByVal Repnt As Boolean = True) As System.Drawing.Drawing2D.SmoothingMode
        Set(ByVal value As System.Drawing.Drawing2D.SmoothingMode)
            If Graph.mPen.SmoothingMode = value Then Exit Property
            Graph.mPen.SmoothingMode = value
            If Repnt = True Then ZikuReCal()
        End Set
    End Property

    Private Function picImg() As Image
        picImg = picBox.Image
    End Function
    Delegate Function AddImgCallBack() As Image
    ''' <summary>
    ''' Off the UI thread it first runs itself through picBox.Invoke and then reads picBox.Image. On
    ''' the UI thread it returns the image directly.
    ''' </summary>
    Private Function picBox_Image() As Image
        If picBox.InvokeRequired Then
            Dim d As New AddImgCallBack(AddressOf picBox_Image)
            picBox.Invoke(d)
        Else
            picBox_Image = picBox.Image
            Exit Function
        End If
        picBox_Image = picBox.Image
    End Function

    Delegate Sub PicRefreshCallBack()
    ''' <summary>
    ''' Marshals the refresh to picBox's thread, so PaintImage can be called from another thread.
    ''' </summary>
    Private Sub picBox_Refresh()
        If picBox.InvokeRequired Then
            Dim d As New PicRefreshCallBack(AddressOf picBox_Refresh)
            picBox.Invoke(d)
        Else
            picBox.Refresh()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Redraws only the grid, which erases any pattern drawn by PaintImage. PaintImage has to be
    ''' called again to show the pattern.
    ''' </summary>
    Friend Sub ZikuReCal()
        ZikuPaint()
    End Sub
    Private Sub ZikuPaint()
        Dim pic As Image = picBox_Image()
        Dim g As Graphics = Nothing    'Graphicsオブジェクトメモリ確保
        Dim sx As Single
        Dim sy As Single

        g = Graphics.FromImage(pic)
        g.SmoothingMode = Graph.mPen.SmoothingMode
        Try
            g.Clear(SystemColors.ButtonFace)
            Dim i As Short
            ' The spacing is (Width-4)/9, the same x step PaintImage uses for its ten points. For
            ' example, Width 184 gives lines every 20 px.
            For i = 1 To 10
                sx = (Graph.mImage.Width - 4) * i / 9
                g.DrawLine(Pens.White, sx, 0, sx, Graph.mImage.Height)
            Next
            ' For example, Height 104 gives lines at y=20, 40, 60, 80 and 100. The last one lies
            ' at Height-4, where PaintImage places DnScale.
            For i = 1 To 5
                sy = (Graph.mImage.Height - 4) * i / 5
                g.DrawLine(Pens.White, 0, sy, Graph.mImage.Width, sy)
            Next
        Finally
            ' Disposing in Finally releases the Graphics even if drawing throws.
            g.Dispose()
            g = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Draws the program pattern over the grid ZikuPaint left in picBox's image and refreshes
    ''' picBox. S(0) is the start SV and S(1) to S(9) the SVs of steps 1 to 9, placed on the ten
    ''' vertical grid lines, from DnScale at the bottom to UpScale at the top. nStep is the current
    ''' step counted from 0 (-1 for none): its part is drawn thick, red while running (SV2, STATUS2
    ''' &H1000), orange while held (SvMove, &H4000), gray otherwise; a dot at its end marks a wait
    ''' (SVset, &H2000) or the program end (PEN, &H8000).
    ''' </summary>
    Public Sub PaintImage(ByVal S() As Single, ByVal nStep As Integer, ByVal SV2 As Boolean, ByVal SVset As Boolean, ByVal SvMove As Boolean, ByVal PEN As Boolean)
        Dim pic As Image = picBox_Image()
        Dim g As Graphics = Graphics.FromImage(pic)
        Dim P(9) As PointF
        Dim c As Color = Color.Gray
        Dim sc As Single = Graph.mHani.Limit_SH - Graph.mHani.Limit_SL
        Dim i As Short

        g.SmoothingMode = Graph.mPen.SmoothingMode
        Try
            ' Without a scale range (e.g. before the unit is read) only the grid is shown.
            If sc > 0 Then
                For i = 0 To 9
                    ' For example, with UpScale 100, DnScale 0 and Height 104, S(i)=25 maps to
                    ' y=100*(100-25)/100=75. S needs at least ten elements, and values outside the
                    ' range land outside the image.
                    P(i) = New PointF((Graph.mImage.Width - 4) * i / 9, (Graph.mImage.Height - 4) * (Graph.mHani.Limit_SH - S(i)) / sc)
                Next
                ' A pen color that was never set is empty, so SVColor is used instead.
                Using pn As New Pen(If(Graph.mPen.Color.IsEmpty, SVColor, Graph.mPen.Color), Graph.mPen.Width)
                    g.DrawLines(pn, P)
                End Using
                ' The bounds keep P(nStep+1) inside P(0) to P(9), so nStep 9 or any negative value
                ' draws no highlight.
                If nStep >= 0 And nStep <= 8 Then
                    ' SvMove is tested first, so orange wins when both flags are true.
                    If SvMove Then
                        c = Color.Orange
                    ElseIf SV2 Then
                        c = Color.Red
                    End If
                    Using pn As New Pen(c, Graph.mPen.Width + 2)
                        g.DrawLine(pn, P(nStep), P(nStep + 1))
                    End Using
                    ' The blue dot is 8 px wide and centered on the end of the current segment.
                    If SVset Or PEN Then g.FillEllipse(Brushes.Blue, P(nStep + 1).X - 4, P(nStep + 1).Y - 4, 8, 8)
                End If
            End If
        Finally
            g.Dispose()
        End Try
        ' The refresh comes after the Graphics is disposed, so picBox shows the finished bitmap.
        picBox_Refresh()
    End Sub

    Public Sub New()
        Call InitializeComponent()
        Graph.mImage.Width = picBox.Width
        Graph.mImage.Height = picBox.Height
        ' picBox keeps a clone, which lets the temporary bitmap be disposed right away.
        bMap = New Bitmap(picBox.Width, picBox.Height)
        picBox.Image = bMap.Clone
        bMap.Dispose()

        Dim n As Integer
        Dim ctl As Control
        ' Records each child control at the next index n, starting at 0.
        For Each ctl In Me.Controls
            With m_uctF0(n)
                .Left = ctl.Left
                .Top = ctl.Top
                .Width = ctl.Width
                .Height = ctl.Height
                .FontSize = ctl.Font.Size
                .FontName = ctl.Font.Name
                .Name = ctl.Name
            End With
            n = n + 1
        Next

        'ユーザーコントロールのオリジナルサイズを保存
        m_uctWid = Me.Width
        m_uctHei = Me.Height
        ' Only bit &H1 of uctMonstat is tested in this class. It enables resizing from now on.
        uctMonstat = MonStat Or &H1S
    End Sub
    Private Sub uctPTNGuide_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        If (uctMonstat And &H1S) = 0 Then Exit Sub
        Dim FontPt As Integer = 10  'フォントサイズは10で初期化
        Dim n As Integer = 0
        Dim wMag As Single
        Dim hMag As Single
        ' For example, a control first 400 wide and now 600 wide gives wMag 1.5.
        wMag = Me.Width / m_uctWid
        hMag = Me.Height / m_uctHei
        Me.SuspendLayout()
        Dim ctl As Control
        For Each ctl In Me.Controls
            With m_uctF0(n)
                ctl.Left = wMag * .Left
                ctl.Top = hMag * .Top
                ctl.Width = wMag * .Width
                ctl.Height = hMag * .Height

                ' Fonts scale by width only and are clamped to 9 through 12 pt. For example, 9 pt
                ' at wMag 1.5 gives Fix(13.5)=13, which is capped to 12.
                FontPt = Fix(.FontSize * wMag)
                If FontPt > 12 Then FontPt = 12
                If FontPt < 9 Then FontPt = 9
                ctl.Font = New Font(.FontName, FontPt)
            End With
            n = n + 1
        Next
        Graph.mImage.Width = picBox.Width
        Graph.mImage.Height = picBox.Height
        ' The fresh bitmap matches the new picBox size but starts blank, so the grid and pattern
        ' stay empty until ZikuReCal and PaintImage run.
        bMap = New Bitmap(picBox.Width, picBox.Height)
        Dim oldImage As Image = picBox.Image
        picBox.Image = bMap.Clone
        bMap.Dispose()
        ' The old image is disposed only after picBox holds the new one, so picBox never points at
        ' a disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Me.ResumeLayout()
    End Sub

End Class
