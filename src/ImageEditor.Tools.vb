Imports System.Drawing.Drawing2D

Partial Public NotInheritable Class ImageEditor

#Region "Tool variables"
    ''' <summary>
    ''' The pixelate tool averages blocks of this many image pixels.
    ''' </summary>
    Private Const PIXELATE_BLOCK_SIZE As Integer = 8

    Private m_DropShadow As Boolean = False
    ''' <summary>
    ''' The primary colour, kept while an erase stroke draws with white.
    ''' </summary>
    Private m_EraseSavedColor As Color
    ''' <summary>
    ''' The text marker's position when a marker drag started.
    ''' </summary>
    Private m_MarkerDragStart As Point
#End Region

#Region "Colours and options"

    ''' <summary>
    ''' Draws strokes, lines, outlines and text.
    ''' </summary>
    Public Property ColorPrimary() As Color
        Get
            Return m_Pen.Color
        End Get
        Set(ByVal value As Color)
            If m_Pen.Color = value Then Return
            m_Pen.Color = value
            Me.TextColor = value
            RaiseEvent ColorPrimaryChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Fills the filled shapes.
    ''' </summary>
    Public Property ColorSecondary() As Color
        Get
            Return Me.FillColor
        End Get
        Set(ByVal value As Color)
            If Me.FillColor = value Then Return
            Me.FillColor = value
            RaiseEvent ColorSecondaryChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Strokes, lines and shapes get a soft shadow under them when this is on.
    ''' </summary>
    Public Property DropShadow() As Boolean
        Get
            Return m_DropShadow
        End Get
        Set(ByVal value As Boolean)
            m_DropShadow = value
        End Set
    End Property

    Public Event ColorPrimaryChanged As EventHandler
    Public Event ColorSecondaryChanged As EventHandler

#End Region

#Region "Clipboard and selection"

    ''' <summary>
    ''' Places the clipboard image as a floating selection at the top left of the visible area.
    ''' </summary>
    Public Sub Paste()
        If m_Image Is Nothing OrElse Not CanPaste Then Return
        CommitText()
        CommitTempLayer()
        Dim pasted As Image = My.Computer.Clipboard.GetImage()
        ' Mono reports an image on the clipboard that it cannot hand back.
        If pasted Is Nothing Then Return
        m_imgTempLayer = New Bitmap(pasted)
        pasted.Dispose()
        Dim p As Point = ControlToImagePoint(Point.Empty)
        m_SelectionBounds = New Rectangle(Math.Max(p.X, 0), Math.Max(p.Y, 0), m_imgTempLayer.Width, m_imgTempLayer.Height)
        Invalidate()
    End Sub

    Public Sub SelectAll()
        If m_Image Is Nothing Then Return
        CommitTempLayer()
        m_SelectionBounds = New Rectangle(Point.Empty, m_Image.Size)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Lifts the selected pixels into the floating layer and leaves white behind, so the selection
    ''' can be moved or stretched. The image before the cut is one undo step.
    ''' </summary>
    Private Sub CutSelectionToLayer()
        If m_imgTempLayer IsNot Nothing Then Return
        Dim layer As New Bitmap(m_SelectionBounds.Width, m_SelectionBounds.Height)
        Dim g As Graphics = Graphics.FromImage(layer)
        g.DrawImage(m_Image, New Rectangle(Point.Empty, layer.Size), m_SelectionBounds, GraphicsUnit.Pixel)
        g.Dispose()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        g = Graphics.FromImage(image)
        g.FillRectangle(Brushes.White, m_SelectionBounds)
        g.Dispose()
        PushImage(image)
        m_imgTempLayer = layer
    End Sub

    ''' <summary>
    ''' Saves the current image as an undo step and makes the given one current.
    ''' </summary>
    Private Sub PushImage(ByVal image As Image)
        _undobuffer.Push(m_Image)
        m_Image = image
    End Sub

#End Region

#Region "Mouse"

    Private Function ToCanvas(ByVal p As Point) As Point
        Return New Point(p.X - Me.AutoScrollPosition.X, p.Y - Me.AutoScrollPosition.Y)
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Me.Focus()
        If m_Image Is Nothing Then Return

        ' A second button cancels the operation in progress.
        If IsMultipleButtonsDown(e) Then
            EndStroke()
            Return
        End If
        If e.Button <> MouseButtons.Left Then Return

        Dim imagePoint As Point = ControlToImagePoint(e.Location)
        m_CurrentPoint = imagePoint
        m_DragBounds = New Rectangle(ToCanvas(e.Location), Size.Empty)
        m_NearHit = GetNearHit(e.Location)

        Select Case m_NearHit
            Case HitArea.None
            Case HitArea.MoveText
                m_MarkerDragStart = m_MarkerPoint
                Return
            Case HitArea.Selection, HitArea.SelectionResizeTopLeft To HitArea.SelectionResizeBottomRight
                CutSelectionToLayer()
                Return
            Case Else ' canvas grips
                CommitText()
                CommitTempLayer()
                m_NearHit = GetNearHit(e.Location)
                Return
        End Select

        Select Case m_ToolMode
            Case EditorTool.[Select]
                CommitTempLayer()
                m_SelectionBounds = Rectangle.Empty
                m_NearHit = HitArea.None

            Case EditorTool.Draw, EditorTool.[Erase]
                If m_ToolMode = EditorTool.[Erase] Then
                    m_EraseSavedColor = m_Pen.Color
                    m_Pen.Color = Color.White
                End If
                m_DrawPath = New GraphicsPath()
                m_DrawPath.AddLine(imagePoint, imagePoint)

            Case EditorTool.Fill
                If New Rectangle(Point.Empty, m_Image.Size).Contains(imagePoint) Then
                    PushImage(ImageFilters.FloodFill(m_Image, imagePoint, m_Pen.Color, m_FillTolerance))
                End If

            Case EditorTool.EyeDrop
                m_PickedColor = GetColorAt(imagePoint)
                Me.ColorPrimary = m_PickedColor
                RaiseEvent ColorPicked(Me, EventArgs.Empty)

            Case EditorTool.Text
                CommitText()
                m_MarkerPoint = imagePoint
                m_sText = ""
                m_TextPosition = 0
                m_NearHit = HitArea.None
                TextFlashTimer_Tick(Nothing, Nothing)

            Case EditorTool.Pixelate
                If m_imgBuff Is Nothing Then
                    m_imgBuff = ImageFilters.Pixelate(DirectCast(m_Image, Bitmap), PIXELATE_BLOCK_SIZE)
                End If
        End Select
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If m_Image Is Nothing Then Return

        Dim imagePoint As Point = ControlToImagePoint(e.Location)

        If m_ToolMode = EditorTool.EyeDrop Then
            ' The colour under the cursor is shown in a box beside it.
            Dim canvasPoint As Point = ToCanvas(e.Location)
            m_PickedColor = GetColorAt(imagePoint)
            m_ColorBorder = New Rectangle(canvasPoint.X + 16, canvasPoint.Y + 16, 120, 16)
            Invalidate()
        End If

        If e.Button <> MouseButtons.Left OrElse m_DragBounds = Rectangle.Empty AndAlso m_DrawPath Is Nothing Then
            If e.Button = MouseButtons.None Then
                m_NearHit = GetNearHit(e.Location)
                UpdateCursor()
            End If
            Return
        End If

        Dim canvasNow As Point = ToCanvas(e.Location)
        m_DragBounds.Width = canvasNow.X - m_DragBounds.X
        m_DragBounds.Height = canvasNow.Y - m_DragBounds.Y

        If m_NearHit = HitArea.MoveText Then
            Dim moved As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)
            m_MarkerPoint = New Point(m_MarkerDragStart.X + moved.Width, m_MarkerDragStart.Y + moved.Height)
            m_TextCaretBounds = Rectangle.Empty
        ElseIf m_DrawPath IsNot Nothing AndAlso imagePoint <> m_CurrentPoint Then
            m_DrawPath.AddLine(m_CurrentPoint, imagePoint)
            m_CurrentPoint = imagePoint
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If m_Image Is Nothing OrElse e.Button <> MouseButtons.Left Then Return

        Dim dragged As Boolean = m_DragBounds.Width <> 0 OrElse m_DragBounds.Height <> 0
        Dim dragImage As Rectangle = Painter.ControlToImage(Painter.NormalizeRectangle(m_DragBounds), m_Zoom, IMAGE_BORDER)

        Select Case m_NearHit
            Case HitArea.CanvasResizeTopLeft To HitArea.CanvasResizeBottomRight
                If dragged Then ResizeCanvas()
            Case HitArea.Selection, HitArea.SelectionResizeTopLeft To HitArea.SelectionResizeBottomRight
                m_SelectionBounds = Me.SelectionRegion
            Case HitArea.MoveText
                TextFlashTimer_Tick(Nothing, Nothing)
            Case Else
                Select Case m_ToolMode
                    Case EditorTool.[Select]
                        dragImage.Intersect(New Rectangle(Point.Empty, m_Image.Size))
                        If dragImage.Width > 0 AndAlso dragImage.Height > 0 Then m_SelectionBounds = dragImage
                        RaiseEvent SelectionChanged(Me, EventArgs.Empty)

                    Case EditorTool.Draw, EditorTool.[Erase], EditorTool.Line, EditorTool.Shape
                        If m_DrawPath IsNot Nothing OrElse dragged Then CommitStroke()

                    Case EditorTool.Pixelate
                        If dragged AndAlso m_imgBuff IsNot Nothing Then
                            Dim image As Image = DirectCast(m_Image.Clone, Image)
                            Dim g As Graphics = Graphics.FromImage(image)
                            g.DrawImage(m_imgBuff, dragImage, dragImage, GraphicsUnit.Pixel)
                            g.Dispose()
                            PushImage(image)
                        End If
                        ' The buffer is made anew by the next press, from the image as it is then.
                        If m_imgBuff IsNot Nothing Then
                            m_imgBuff.Dispose()
                            m_imgBuff = Nothing
                        End If

                    Case EditorTool.Zoom
                        ' A click zooms in around the point; a dragged rectangle is zoomed to, by
                        ' the same rule as ZoomToSelection.
                        Dim center As Point = New Point(m_DragBounds.X + m_DragBounds.Width \ 2, m_DragBounds.Y + m_DragBounds.Height \ 2)
                        m_DragBounds = Rectangle.Empty
                        If dragImage.Width > 0 AndAlso dragImage.Height > 0 Then
                            SetZoom(Math.Min(m_Image.Width / dragImage.Width, m_Image.Height / dragImage.Height), center)
                        Else
                            SetZoom(GetNextZoomStep(m_Zoom, True), center)
                        End If
                End Select
        End Select

        EndStroke()
        m_NearHit = GetNearHit(e.Location)
        UpdateCursor()
    End Sub

    ''' <summary>
    ''' Ends the drag or stroke in progress; an erase stroke gives the pen its colour back.
    ''' </summary>
    Private Sub EndStroke()
        If m_ToolMode = EditorTool.[Erase] AndAlso m_DrawPath IsNot Nothing Then m_Pen.Color = m_EraseSavedColor
        m_DrawPath = Nothing
        m_DragBounds = Rectangle.Empty
        m_NearHit = HitArea.None
        Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the finished stroke, line or shape onto the image, with its shadow under it when
    ''' DropShadow is on. It matches the preview that OnPaint draws.
    ''' </summary>
    Private Sub CommitStroke()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        Dim g As Graphics = Graphics.FromImage(image)
        If m_Antialias Then g.SmoothingMode = SmoothingMode.AntiAlias
        Dim shapeRect As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)
        Dim path As New GraphicsPath()
        Dim pen As Pen = DirectCast(m_Pen.Clone(), Pen)

        Select Case m_ToolMode
            Case EditorTool.Draw, EditorTool.[Erase]
                path = m_DrawPath
            Case EditorTool.Line
                path.AddLine(shapeRect.Location, New Point(shapeRect.Right, shapeRect.Bottom))
            Case EditorTool.Shape
                If m_ShapeType <> ShapeKind.Arrow Then shapeRect = Painter.NormalizeRectangle(shapeRect)
                Select Case m_ShapeType
                    Case ShapeKind.Rectangle, ShapeKind.FilledRectangle
                        pen.LineJoin = LineJoin.Miter
                        path.AddRectangle(shapeRect)
                    Case ShapeKind.FilledRoundedRectangle, ShapeKind.RoundedRectangle
                        path.AddArc(shapeRect.Left, shapeRect.Bottom - 10, 10, 10, 90, 90)
                        path.AddArc(shapeRect.Left, shapeRect.Top, 10, 10, 180, 90)
                        path.AddArc(shapeRect.Right - 10, shapeRect.Top, 10, 10, 270, 90)
                        path.AddArc(shapeRect.Right - 10, shapeRect.Bottom - 10, 10, 10, 0, 90)
                        path.CloseFigure()
                    Case ShapeKind.Circle, ShapeKind.FilledCircle
                        path.AddEllipse(shapeRect)
                End Select
        End Select

        If m_ToolMode = EditorTool.[Erase] Then
            g.CompositingMode = CompositingMode.SourceCopy
        ElseIf m_DropShadow Then
            If m_ToolMode = EditorTool.Shape AndAlso m_ShapeType = ShapeKind.Arrow Then
                Painter.DrawArrowShadow(g, shapeRect.Location, New Point(shapeRect.Right, shapeRect.Bottom), pen)
            Else
                Painter.DrawPathShadow(g, path, pen)
            End If
        End If

        If m_ToolMode = EditorTool.Shape AndAlso m_ShapeType = ShapeKind.Arrow Then
            Painter.DrawArrow(g, shapeRect.Location, New Point(shapeRect.Right, shapeRect.Bottom), pen)
        Else
            Select Case m_ShapeType
                Case ShapeKind.FilledRectangle, ShapeKind.FilledRoundedRectangle, ShapeKind.FilledCircle
                    If m_ToolMode = EditorTool.Shape Then g.FillPath(m_FillBrush, path)
            End Select
            g.DrawPath(pen, path)
        End If
        g.Dispose()
        If Not m_Antialias AndAlso path.PointCount > 0 AndAlso (m_ToolMode = EditorTool.Draw OrElse m_ToolMode = EditorTool.[Erase]) Then
            ' As in the preview, the first pixel of a stroke is always set.
            Dim first As Point = Point.Round(path.PathPoints(0))
            If New Rectangle(Point.Empty, image.Size).Contains(first) Then DirectCast(image, Bitmap).SetPixel(first.X, first.Y, pen.Color)
        End If
        pen.Dispose()
        PushImage(image)
    End Sub

    ''' <summary>
    ''' Gives the image the canvas that a canvas grip was dragged to. The image keeps its pixels
    ''' where they were; new area is white.
    ''' </summary>
    Private Sub ResizeCanvas()
        Dim canvasRect As Rectangle = Rectangle.Ceiling(New RectangleF(IMAGE_BORDER, IMAGE_BORDER, CSng(m_Image.Width * m_Zoom), CSng(m_Image.Height * m_Zoom)))
        Dim newRect As Rectangle = Painter.ControlToImage(Painter.NormalizeRectangle(AdjustResizeRectangle(canvasRect)), m_Zoom, IMAGE_BORDER)
        Dim image As New Bitmap(Math.Max(newRect.Width, 1), Math.Max(newRect.Height, 1))
        Dim g As Graphics = Graphics.FromImage(image)
        g.Clear(Color.White)
        g.DrawImage(m_Image, New Rectangle(-newRect.X, -newRect.Y, m_Image.Width, m_Image.Height))
        g.Dispose()
        PushImage(image)
        m_SelectionBounds = Rectangle.Empty
        CenterImage()
        RaiseEvent ImageSizeChanged(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Text drawing"

    ''' <summary>
    ''' While text is being typed, every character and key reaches OnKeyPress and OnKeyUp instead
    ''' of the form's mnemonics and focus keys.
    ''' </summary>
    Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean
        Return HasText() OrElse MyBase.IsInputChar(charCode)
    End Function

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Return HasText() OrElse MyBase.IsInputKey(keyData)
    End Function

    Partial Private NotInheritable Class Painter

        ''' <summary>
        ''' Draws text line by line from the given top left; a carriage return starts a new line
        ''' one font height lower.
        ''' </summary>
        Public Shared Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal x As Single, ByVal y As Single, ByVal color As Color, ByVal antialias As Boolean)
            If String.IsNullOrEmpty(text) Then Return
            If antialias Then
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Else
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
            End If
            Dim brush As New SolidBrush(color)
            Dim lines() As String = text.Split(ControlChars.Cr)
            For i As Integer = 0 To lines.Length - 1
                g.DrawString(lines(i), font, brush, x, y + i * font.Height, s_TextFormat)
            Next
            brush.Dispose()
        End Sub

        ''' <summary>
        ''' Returns the offset from the text's top left to the bottom of the caret placed before the
        ''' character at position: the width of its line up to there, and the height of the lines
        ''' down to and including it. Without a Graphics a scratch one is used.
        ''' </summary>
        Public Shared Function MeasureCaretPosition(ByVal g As Graphics, ByVal text As String, ByVal position As Integer, ByVal font As Font, ByVal x As Single, ByVal y As Single, ByVal antialias As Boolean) As PointF
            If text Is Nothing Then text = ""
            position = Math.Max(0, Math.Min(position, text.Length))
            Dim lines() As String = text.Substring(0, position).Split(ControlChars.Cr)
            Dim scratch As Bitmap = Nothing
            If g Is Nothing Then
                scratch = New Bitmap(1, 1)
                g = Graphics.FromImage(scratch)
            End If
            If antialias Then g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim width As Single = 0
            If lines(lines.Length - 1).Length > 0 Then
                width = g.MeasureString(lines(lines.Length - 1), font, PointF.Empty, s_TextFormat).Width
            End If
            If scratch IsNot Nothing Then
                g.Dispose()
                scratch.Dispose()
            End If
            Return New PointF(x + width, y + lines.Length * font.Height)
        End Function

    End Class

#End Region

End Class
