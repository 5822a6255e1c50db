' Edits one image inside a scrollable control: the image (m_Image) is shown zoomed inside an
' 8-pixel border, and tools such as select, draw, line, shape, text, erase and pixelate work on
' it. Input handlers leave work in progress in shared fields (m_DragBounds, m_DrawPath,
' m_MarkerPoint, m_imgTempLayer), and OnPaint previews that work on a throwaway clone without
' touching m_Image. A committed edit builds its new image first, then pushes the old one into the
' undo buffer, which stores it as PNG bytes and disposes it, and only then replaces m_Image.
' Coordinates move between control and image pixels through Painter.ControlToImage,
' Painter.ImageToControl and ControlToImagePoint, all driven by m_Zoom and IMAGE_BORDER. Pending
' text and floating selections are merged by CommitText and CommitTempLayer before tool changes,
' new images and whole-image transforms.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public NotInheritable Class ImageEditor

#Region "Variables"
    ' consts
    Private Const IMAGE_BORDER As Integer = 8
    ''' <summary>
    ''' Grips sit GRIP_SIZE control pixels outside the edge they resize, and DrawGrip centres a
    ''' 7-pixel square on that point, so the 8-pixel IMAGE_BORDER leaves room for the canvas grips
    ''' at the image's left and top edges.
    ''' </summary>
    Private Const GRIP_SIZE As Integer = 3
    ''' <summary>
    ''' A pointer is on a grip when it lies in the 6-by-6 square starting NEARHIT_DISTANCE above and
    ''' left of the grip point; tying it to GRIP_SIZE keeps the hit area matched to the drawn grip.
    ''' </summary>
    Private Const NEARHIT_DISTANCE As Integer = GRIP_SIZE
    ''' <summary>
    ''' Horizontal offset of the text marker: DrawTextMarker draws it this many pixels left of the
    ''' marker point and GetNearHit tests a 15-pixel box from the same offset.
    ''' </summary>
    Private Const ADJ_HANDLE_SIZE As Integer = 16

    ' what the control is actually working with
    Private m_Image As Image

    Private m_Enabled As Boolean = False
    Private m_ToolMode As EditorTool = EditorTool.[Select]
    Private m_ShapeType As ShapeKind = ShapeKind.Rectangle
    ''' <summary>
    ''' Starts at 10, the top of the 0.1 to 10 range that SetZoom allows, that is 1000 percent.
    ''' </summary>
    Private m_Zoom As Double = 10

    ''' <summary>
    ''' Selection in image pixels; a Width or Height of 0 means no selection, which the Can*
    ''' properties, GetNearHit and OnPaint test for.
    ''' </summary>
    Private m_SelectionBounds As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Drag state in control pixels. The code reads X,Y and Right,Bottom as the two ends of a drag
    ''' (line, shape and select previews), moves a resized edge to Right or Bottom, and during a
    ''' selection move reads Width and Height as the move offset.
    ''' </summary>
    Private m_DragBounds As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Which grip, selection body or text marker the pointer is over, from GetNearHit; OnPaint,
    ''' SelectionRegion and UpdateCursor choose their case from it, and any value other than None
    ''' takes priority over the tool's own preview.
    ''' </summary>
    Private m_NearHit As HitArea = HitArea.None

    ' pens, brushes etc
    Private m_Pen As Pen = DirectCast(Pens.Black.Clone, Pen)
    ''' <summary>
    ''' The brushes are clones of the stock brushes because TextColor and FillColor change their
    ''' Color, and the shared stock brushes may not be changed.
    ''' </summary>
    Private m_SolidBrush As SolidBrush = DirectCast(Brushes.Black.Clone, SolidBrush)
    Private m_FillBrush As SolidBrush = DirectCast(Brushes.White.Clone, SolidBrush)

    ''' <summary>
    ''' Compared against PixelData.GetDifference, which runs from 0 to 1; at 0.1 a pixel joins a
    ''' fill when every colour channel is within 25 of the start pixel.
    ''' </summary>
    Private m_FillTolerance As Double = 0.1
    ''' <summary>
    ''' Points of the freehand or erase stroke in image pixels; Nothing when no stroke is in
    ''' progress, and OnPaint previews the stroke only when it is set.
    ''' </summary>
    Private m_DrawPath As GraphicsPath
    ''' <summary>
    ''' Holds at most 20 undo steps and 20 redo steps; when a stack is full the oldest step is
    ''' overwritten.
    ''' </summary>
    Private _undobuffer As UndoBuffer = New UndoBuffer(20) 'Default for the Undo Buffer.

    ' text
    Private m_sText As String
    ''' <summary>
    ''' Insertion point of the text in image pixels. Point.Empty doubles as "no text pending", so
    ''' every check for pending text compares against it.
    ''' </summary>
    Private m_MarkerPoint As Point = Point.Empty
    Private m_CurrentPoint As Point = Point.Empty
    ''' <summary>
    ''' Height of Me.Font in pixels, set by the Font setter; text is drawn half of it above the
    ''' marker, and the caret is positioned and sized from it.
    ''' </summary>
    Private m_TextFontHeight As Single = 10
    ''' <summary>
    ''' Caret rectangle in scrolled canvas coordinates, or Empty while hidden; zoom and font changes
    ''' reset it so the next tick rebuilds it at the new scale.
    ''' </summary>
    Private m_TextCaretBounds As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Character index in m_sText where typing inserts; the key handlers keep it between 0 and the
    ''' text length.
    ''' </summary>
    Private m_TextPosition As Integer = 0

    ' color picker
    Private m_ColorBorder As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Colour written into the eyedropper info box by OnPaint.
    ''' </summary>
    Private m_PickedColor As Color = Color.Black

    ''' <summary>
    ''' Blinks the caret every 500 ms through TextFlashTimer_Tick; WithEvents lets that handler bind
    ''' to it with Handles.
    ''' </summary>
    Private WithEvents m_TextFlashTimer As Timer

    ''' <summary>
    ''' Applies to previews and committed text; when False, draw and erase strokes also set their
    ''' start pixel directly.
    ''' </summary>
    Private m_Antialias As Boolean = True
    ''' <summary>
    ''' Floating selection image, drawn stretched into the selection rectangle over m_Image until
    ''' CommitTempLayer merges it or Delete drops it.
    ''' </summary>
    Private m_imgTempLayer As Image = Nothing
    Private m_ShowPixelGrid As Boolean = False
    ''' <summary>
    ''' Image drawn by the Pixelate preview over the dragged area; the ToolMode setter disposes it
    ''' on every tool change.
    ''' </summary>
    Private m_imgBuff As Image = Nothing

    ' cursors
    Private Shared SelectCursor As Cursor
    ''' <summary>
    ''' The cursors are shared by all instances; the shared constructor loads them once and
    ''' UpdateCursor picks among them.
    ''' </summary>
    Private Shared ShapeCursor As Cursor
    Private Shared DrawCursor As Cursor
    Private Shared LineCursor As Cursor
    Private Shared ColorPickerCursor As Cursor
    Private Shared FillCursor As Cursor
    Private Shared TextCursor As Cursor
    Private Shared EraseCursor As Cursor
    Private Shared ZoomCursor As Cursor
    Private Shared PanCursor As Cursor

#End Region

#Region "Construct and Destruct"

    ''' <summary>
    ''' Runs once before the class is first used. Each cursor is built from an embedded resource
    ''' stream, which is closed as soon as the cursor has been made from it; the text tool uses the
    ''' system I-beam instead.
    ''' </summary>
    Shared Sub New()
        ' set cursors
        Dim assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim m As IO.Stream = assembly.GetManifestResourceStream(Class15.smethod_21())
        PanCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_22())
        SelectCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_23())
        DrawCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_24())
        FillCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_16())
        ColorPickerCursor = New Cursor(m) : m.Close()

        TextCursor = Cursors.IBeam

        m = assembly.GetManifestResourceStream(Class15.smethod_17())
        ZoomCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_18())
        LineCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_19())
        EraseCursor = New Cursor(m) : m.Close()

        m = assembly.GetManifestResourceStream(Class15.smethod_20())
        ShapeCursor = New Cursor(m) : m.Close()
    End Sub

    ''' <summary>
    ''' Sets the drawing defaults. The Font self-assignment below goes through the overridden Font
    ''' setter, so m_TextFontHeight gets the default font's height before any text is typed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' disable flicker
        DoubleBuffered = True

        ' set background
        BackColor = SystemColors.AppWorkspace

        '' init control defaults
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' Round caps and joins give freehand paths and thick lines rounded ends and corners
        ' instead of square ends or spikes.
        m_Pen.EndCap = LineCap.Round
        m_Pen.StartCap = LineCap.Round
        m_Pen.LineJoin = LineJoin.Round

        ' A new Timer starts disabled; TextFlashTimer_Tick enables it when called directly after a
        ' key press.
        m_TextFlashTimer = New Timer()
        m_TextFlashTimer.Interval = 500

        ' set control's font as its normally disabled,
        ' so the property doesn't carry through
        Me.Font = Me.Font

        ' UserPaint with AllPaintingInWmPaint makes OnPaint draw everything with no separate
        ' background erase, and OptimizedDoubleBuffer composes it off screen; Selectable lets the
        ' control take focus for typing and key shortcuts.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.Selectable, True)
    End Sub

#End Region

#Region "Properties"

    ' the region available for selection
    Public ReadOnly Property SelectionRegion() As Rectangle
        Get
            ' Gives the selection as it would be if the drag ended now, in image pixels: a grip
            ' drag gives the resized rectangle, a move gives the offset one, and a fresh select
            ' drag gives the dragged area.
            Select Case m_NearHit
                ' The selection goes to control pixels, is resized against the pointer, is
                ' normalized in case an edge was dragged past the opposite one, and comes back to
                ' image pixels. At zoom 2, selection (10,10,20,20) becomes control (28,28,40,40)
                ' before resizing.
                Case HitArea.SelectionResizeTopLeft, HitArea.SelectionResizeTop, HitArea.SelectionResizeTopRight, HitArea.SelectionResizeMiddleLeft, HitArea.SelectionResizeMiddleRight, HitArea.SelectionResizeBottomLeft, HitArea.SelectionResizeBottom, HitArea.SelectionResizeBottomRight
                    ' adjust current selection boundary for resize
                    Dim rectResize As Rectangle = Painter.ControlToImage( _
                      Painter.NormalizeRectangle( _
                        AdjustResizeRectangle(Painter.ImageToControl( _
                          m_SelectionBounds, m_Zoom, IMAGE_BORDER))), _
                      m_Zoom, IMAGE_BORDER)
                    Return rectResize

                Case HitArea.Selection
                    ' adjust current selection boundary for selection move
                    Dim rectReturn As Rectangle = m_SelectionBounds
                    ' Only Width and Height of the converted drag are used, as the move offset in
                    ' image pixels. At zoom 4, a drag from X 108 to X 148 gives round(140/4) −
                    ' round(100/4) = 35 − 25 = 10 pixels.
                    Dim rectOffset As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)
                    rectReturn.Offset(rectOffset.Width, rectOffset.Height)
                    Return rectReturn

                Case Else
                    ' return current boundaries
                    If m_ToolMode = EditorTool.[Select] And Not (m_DragBounds.Width = 0) And Not (m_DragBounds.Height = 0) Then
                        ' Reached only in Select mode with a drag that is non-zero in both
                        ' directions; a drag with zero width or height leaves the stored selection
                        ' in place.
                        Return Painter.ControlToImage(Painter.NormalizeRectangle(m_DragBounds), m_Zoom, IMAGE_BORDER)
                    End If
                    Return m_SelectionBounds
            End Select
        End Get
    End Property

    Public ReadOnly Property ImageCursorPosition() As Point
        Get
            ' MousePosition is in screen coordinates, so it is moved to client coordinates first;
            ' the result can lie outside the image, including negative values.
            Dim p As Point = PointToClient(MousePosition)
            Return ControlToImagePoint(p)
        End Get
    End Property

    Public Property ToolMode() As EditorTool
        Get
            Return m_ToolMode
        End Get
        Set(ByVal value As EditorTool)
            ' if there is any text, commit the text before the change
            CommitText()
            ' commit any floating selection
            CommitTempLayer()
            ' Both commits run before the mode changes, so pending text and a floating selection
            ' are written into the image under the old tool; the selection and the pixelate buffer
            ' are then dropped because they belong to that tool.
            m_ToolMode = value
            m_SelectionBounds = Rectangle.Empty
            If m_imgBuff IsNot Nothing Then
                m_imgBuff.Dispose()
                m_imgBuff = Nothing
            End If
            ' load the cursor
            UpdateCursor()
            Invalidate()
        End Set
    End Property

    Public Property ShapeType() As ShapeKind
        Get
            Return m_ShapeType
        End Get
        Set(ByVal value As ShapeKind)
            m_ShapeType = value
        End Set
    End Property

    ' text color
    Public Property TextColor() As Color
        Get
            Return m_SolidBrush.Color
        End Get
        Set(ByVal value As Color)
            ' Setting the same colour returns early; a new colour repaints only when text is
            ' pending, because this brush draws the text.
            If m_SolidBrush.Color.Equals(value) Then Return
            m_SolidBrush.Color = value
            If Not String.IsNullOrEmpty(m_sText) Then
                Invalidate()
            End If
        End Set
    End Property

    ' shape fill color
    Public Property FillColor() As Color
        Get
            Return m_FillBrush.Color
        End Get
        Set(ByVal value As Color)
            ' No repaint here; the new fill colour shows the next time a filled shape is painted.
            If m_FillBrush.Color.Equals(value) Then Return
            m_FillBrush.Color = value
        End Set
    End Property

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)
            MyBase.Font = value
            ' Font.Height is the line spacing in pixels; clearing the caret makes the next blink
            ' measure it at the new size.
            m_TextFontHeight = value.Height
            m_TextCaretBounds = Rectangle.Empty
            If Not (Me.m_MarkerPoint = Point.Empty) Then Me.Invalidate()
        End Set
    End Property

    Public Property FillTolerance() As Double
        Get
            Return Me.m_FillTolerance
        End Get
        Set(ByVal value As Double)
            Me.m_FillTolerance = value
        End Set
    End Property

    ' pen width 
    Public Property BorderWidth() As Integer
        Get
            ' The pen width is a Single and CInt rounds halves to even, so a width of 2.5 reads
            ' back as 2.
            Return CInt(m_Pen.Width)
        End Get
        Set(ByVal value As Integer)
            m_Pen.Width = value
        End Set
    End Property

    Public Property Antialias() As Boolean
        Get
            Return m_Antialias
        End Get
        Set(ByVal value As Boolean)
            Me.m_Antialias = value
            If Not Me.m_MarkerPoint = Point.Empty Then Me.Invalidate()
        End Set
    End Property

    Public Property ToolEnabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal value As Boolean)
            m_Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Reads m_Image directly, so an image must be loaded.
    ''' </summary>
    Public ReadOnly Property ImageSize() As Size
        Get
            Return m_Image.Size
        End Get
    End Property

    ' gets the image being manipulated (with the current selection and text drawn on if any)
    Public Property CanvasImage() As Image
        Get
            ' Builds a new image on each call, which the caller owns and disposes; m_Image is not
            ' altered. The floating layer is drawn first and any pending text over it.
            If m_Image Is Nothing Then Return Nothing

            Dim returnImage As Image = DirectCast(m_Image.Clone, Image)

            If Not m_imgTempLayer Is Nothing Then
                ' draw temp layer to image
                Dim g As Graphics = Graphics.FromImage(returnImage)
                g.DrawImage(Me.m_imgTempLayer, Me.m_SelectionBounds)
                g.Dispose()
            End If

            ' draw text to image
            If Not (m_MarkerPoint = Point.Empty) Then
                Dim g As Graphics = Graphics.FromImage(returnImage)
                ' The draw position's Y is the marker Y less half the font height; a marker at Y
                ' 50 with a 14-pixel font draws from Y 43. CommitText and OnPaint use the same
                ' offset.
                Painter.DrawText(g, m_sText, Me.Font, _
                  m_MarkerPoint.X, _
                  CSng(m_MarkerPoint.Y - m_TextFontHeight * 0.5), _
                  m_SolidBrush.Color, m_Antialias)
                g.Dispose()
            End If

            Return returnImage
        End Get
        Set(ByVal value As Image)
            ' The setter wipes undo history, so loading a new image cannot be undone.
            SetImage(value, True)
        End Set
    End Property

    Public Property ShowPixelGrid() As Boolean
        Get
            Return m_ShowPixelGrid
        End Get
        Set(ByVal value As Boolean)
            m_ShowPixelGrid = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Zoom() As Double
        Get
            Return m_Zoom
        End Get
        Set(ByVal value As Double)
            ' (-1,-1) tells UpdateScroll to keep the current relative view centre instead of
            ' centring on a point.
            Me.SetZoom(value, New Point(-1, -1))
        End Set
    End Property

#End Region

#Region "Methods"

#Region "Color"

    Public Function GetColorAtCursor() As Color
        ' Converts the pointer from screen to client to image pixels and reads that pixel; a
        ' position off the image gives black.
        Return GetColorAt(ControlToImagePoint(Me.PointToClient(Control.MousePosition)))
    End Function

    ' get color at image position
    Public Function GetColorAt(ByVal point As Point) As Color
        ' Static locals keep the last point, image and colour between calls, and a repeat of the
        ' same point on the same image returns the saved colour. Every edit replaces m_Image, so an
        ' edit ends the repeat. Out-of-range points return black and are not saved.
        Static lastPoint As Point = Point.Empty
        Static lastImage As Image = Nothing
        Static lastColor As Color = Color.Black

        ' short-circuit color picking if the same point as last pixel gives same result
        If point = lastPoint AndAlso m_Image Is lastImage Then
            Return lastColor
        End If

        ' not last point, check if it's out of bounds
        If point.X < 0 Then Return Color.Black
        If point.Y < 0 Then Return Color.Black
        If point.Y >= m_Image.Height Then Return Color.Black
        If point.X >= m_Image.Width Then Return Color.Black

        ' get color from point
        lastPoint = point
        lastImage = m_Image
        ' GetPixel needs m_Image to be a Bitmap; DirectCast throws for any other image type.
        lastColor = DirectCast(m_Image, Bitmap).GetPixel(point.X, point.Y)
        Return lastColor
    End Function

#End Region

    ''' <summary>
    ''' Replaces the image with a copy of newImage. With clearUndoBuffer True the history is wiped;
    ''' otherwise the current image becomes an undo step, and the buffer disposes it.
    ''' </summary>
    Public Sub SetImage(ByVal newImage As Image, ByVal clearUndoBuffer As Boolean)
        ' Text and a floating selection belong to the old image; its callers pass an image that
        ' already shows them (CanvasImage), so they are merged there and do not float on.
        CommitText()
        CommitTempLayer()

        ' do we need to clear the undo buffer as well?
        If clearUndoBuffer Then
            _undobuffer.Clear()
        Else
            ' save operation
            _undobuffer.Push(m_Image)
        End If

        ' Depending on h.smethod_2(), a non-null image is stored either as a grayscale copy or as
        ' a clone; either way the control holds its own object, not the caller's.
        If Not h.smethod_2() AndAlso newImage IsNot Nothing Then
            m_Image = ImageFilters.ToGrayscale(newImage)
        Else
            m_Image = newImage
            If m_Image IsNot Nothing Then m_Image = DirectCast(m_Image.Clone, Image)
        End If

        Invalidate()

        ' Recomputes the scroll size for the new image while keeping the relative view centre.
        CenterImage()
    End Sub

    ' zoom in
    Public Sub ZoomIn()
        ' Steps through the fixed zoom table; at 10 (1000 percent) GetNextZoomStep returns the
        ' same value and SetZoom does nothing.
        Me.Zoom = GetNextZoomStep(Me.Zoom, True)
    End Sub

    ' zoom out
    Public Sub ZoomOut()
        Me.Zoom = GetNextZoomStep(Me.Zoom, False)
    End Sub

    ' zoom
    Private Sub SetZoom(ByVal value As Double, ByVal centerPoint As Point)
        ' The value is clamped before the equality test, so the test compares the zoom actually
        ' used: 25 becomes 10, and if the zoom is already 10 the call ends with no repaint and no
        ' ZoomChanged event.
        If value < 0.1 Then value = 0.1
        If value > 10 Then value = 10

        If m_Zoom = value Then Return

        ' reset cache when zoom changes
        m_ColorBorder = Rectangle.Empty

        ' update zoom
        m_Zoom = value

        ' update screen
        m_TextCaretBounds = Rectangle.Empty
        ' The colour box and the caret are kept in control pixels at the old zoom, so both are
        ' cleared to be rebuilt on next use. UpdateScroll runs after m_Zoom is assigned because it
        ' sizes the new canvas from it.
        Invalidate()
        UpdateScroll(centerPoint)

        ' raise event
        RaiseEvent ZoomChanged(Me, Nothing)
    End Sub

#Region "Menubar"

    Public ReadOnly Property CanCut() As Boolean
        Get
            ' A selection of zero or negative size gives False.
            Return m_SelectionBounds.Width > 0 And m_SelectionBounds.Height > 0
        End Get
    End Property

    Public Sub Cut()
        ' Like the other menu commands, this refuses to run while any mouse button is down.
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        If Not CanCut Then Return

        ' The selection is deleted only once it is on the clipboard.
        If Copy() Then Delete()
    End Sub

    Public ReadOnly Property CanCopy() As Boolean
        Get
            Return m_SelectionBounds.Width > 0 And m_SelectionBounds.Height > 0
        End Get
    End Property

    ''' <summary>
    ''' Copies everything visible, including a floating layer and pending text, because it takes
    ''' CanvasImage rather than m_Image.
    ''' </summary>
    Public Sub CopyAll()
        Dim controlImage As Image = CanvasImage
        Dim clipboardImage As New Bitmap(controlImage.Width, controlImage.Height)
        Dim g As Graphics = Graphics.FromImage(clipboardImage)
        ' A white fill first, so transparent areas come out white on the clipboard. CanvasImage
        ' returns a new image, so it is disposed here; clipboardImage stays with the clipboard.
        g.Clear(Color.White)
        g.DrawImage(controlImage, 0, 0)
        My.Computer.Clipboard.SetImage(clipboardImage)
        g.Dispose()
        controlImage.Dispose()
    End Sub

    Public Function Copy() As Boolean
        If (MouseButtons <> MouseButtons.None) Then
            Return False 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        If Not CanCopy Then Return False

        ' Any exception, such as the clipboard being held by another process, is caught and
        ' reported as False, so Copy never throws.
        Try
            ' The bitmap has the selection's size. With a floating layer, that layer is scaled
            ' into it; otherwise the selected area of m_Image is copied 1:1, with the selection as
            ' the source rectangle.
            Dim selectionImage As New Bitmap(m_SelectionBounds.Width, m_SelectionBounds.Height)
            Dim g As Graphics = Graphics.FromImage(selectionImage)
            g.Clear(Color.White)
            If m_imgTempLayer IsNot Nothing Then
                g.DrawImage(m_imgTempLayer, New Rectangle(0, 0, m_SelectionBounds.Width, m_SelectionBounds.Height))
            Else
                g.DrawImage(m_Image, New Rectangle(0, 0, m_SelectionBounds.Width, m_SelectionBounds.Height), m_SelectionBounds, GraphicsUnit.Pixel)
            End If
            g.Dispose()

            My.Computer.Clipboard.SetImage(selectionImage)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public ReadOnly Property CanPaste() As Boolean
        Get
            Return My.Computer.Clipboard.ContainsImage()
        End Get
    End Property

    Public ReadOnly Property CanDelete() As Boolean
        Get
            Return m_SelectionBounds.Width > 0 And m_SelectionBounds.Height > 0
        End Get
    End Property

    ' delete region
    Public Sub Delete()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        If Not CanDelete Then Return

        ' create the image to commit
        Dim image As Bitmap = DirectCast(m_Image.Clone, Bitmap)

        Dim g As Graphics = Graphics.FromImage(image)
        ' SourceCopy writes the white fill as it is, replacing each selected pixel including its
        ' alpha instead of blending over it.
        g.CompositingMode = CompositingMode.SourceCopy
        g.FillRectangle(Brushes.White, m_SelectionBounds)

        ' A floating layer is dropped, not merged, so deleting removes the floating content as
        ' well as whiting out the area under it.
        If Not m_imgTempLayer Is Nothing Then
            m_imgTempLayer.Dispose()
            m_imgTempLayer = Nothing
        End If
        g.CompositingMode = CompositingMode.SourceOver
        g.Dispose()

        ' save operation
        _undobuffer.Push(m_Image)

        ' update image
        m_Image = image

        ' deselect image
        m_SelectionBounds = Rectangle.Empty

        Invalidate()
    End Sub

    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return _undobuffer.CanUndo
        End Get
    End Property

    Public Sub Undo()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        ' to commit any changes to be undone as well
        CommitTempLayer()

        ' must have undo history
        If Not CanUndo Then Return

        ' update the image
        m_Image = _undobuffer.Undo(m_Image)

        ' When a floating selection exists, CommitTempLayer above pushes its own step, so that
        ' merge is what this call undoes. The restored image may have another size after a crop or
        ' quarter turn, hence the recentring and ImageSizeChanged.
        CenterImage()
        Invalidate()
        RaiseEvent ImageSizeChanged(Me, Nothing)
    End Sub

    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return _undobuffer.CanRedo
        End Get
    End Property

    Public Sub Redo()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        ' Merging a floating selection here goes through UndoBuffer.Push, which clears the redo
        ' stack, so the CanRedo test below then finds nothing to redo.
        CommitTempLayer()

        ' must have redo history
        If Not CanRedo Then Return

        ' update the image
        m_Image = _undobuffer.Redo(m_Image)

        CenterImage()
        Invalidate()
        RaiseEvent ImageSizeChanged(Me, Nothing)
    End Sub

    Public Sub ConvertToGrayscale()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        CommitTempLayer()
        ' ToGrayscale runs before Push because Push disposes m_Image; with these two lines
        ' swapped, the filter would read a disposed image.
        Dim image As Image = ImageFilters.ToGrayscale(m_Image)
        _undobuffer.Push(m_Image)
        m_Image = image
        Invalidate()
    End Sub

    Public ReadOnly Property CanCrop() As Boolean
        Get
            ' Tests for a non-zero size rather than a positive one, unlike CanCut and CanCopy.
            Return Not (m_SelectionBounds.Width = 0) And Not (m_SelectionBounds.Height = 0)
        End Get
    End Property

    Public Sub CropToSelection()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        If Not CanCrop Then Return

        ' commit any changes; the commit clears the selection, so its bounds are kept for the crop
        Dim selectionBounds As Rectangle = m_SelectionBounds
        CommitTempLayer()
        m_SelectionBounds = selectionBounds

        ' crop the image
        Dim croppedImage As New Bitmap(m_SelectionBounds.Width, m_SelectionBounds.Height)
        Dim g As Graphics = Graphics.FromImage(croppedImage)
        ' Copies the selected area 1:1 into the new bitmap: selection (30,40,100,50) gives a
        ' 100x50 image whose pixel (0,0) was (30,40).
        g.DrawImage(m_Image, New Rectangle(0, 0, m_SelectionBounds.Width, m_SelectionBounds.Height), m_SelectionBounds, GraphicsUnit.Pixel)
        g.Dispose()

        ' save operation
        _undobuffer.Push(m_Image)

        ' update image
        m_Image = croppedImage

        ' deselect image
        m_SelectionBounds = Rectangle.Empty

        CenterImage() ' center image

        ' refresh
        Invalidate()

        RaiseEvent ImageSizeChanged(Me, Nothing)
    End Sub

    ' process image flip/rotate
    Public Sub FlipHorizontal()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        ' A floating selection is merged first, so it turns with the image. Each transform works on
        ' a clone, because the undo buffer disposes the old image.
        CommitTempLayer()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        image.RotateFlip(RotateFlipType.RotateNoneFlipX)
        _undobuffer.Push(m_Image)
        m_Image = image
        m_SelectionBounds = Rectangle.Empty
        Invalidate()
    End Sub

    Public Sub FlipVertical()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        CommitTempLayer()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        ' Rotate180FlipX turns the image upside down without mirroring left and right, which is a
        ' vertical flip.
        image.RotateFlip(RotateFlipType.Rotate180FlipX)
        _undobuffer.Push(m_Image)
        m_Image = image
        m_SelectionBounds = Rectangle.Empty
        Invalidate()
    End Sub

    Public Sub Rotate90CW()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        CommitTempLayer()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        _undobuffer.Push(m_Image)
        m_Image = image
        m_SelectionBounds = Rectangle.Empty
        ' Quarter turns swap width and height, so only Rotate90CW and Rotate90CCW recentre and
        ' raise ImageSizeChanged; the flips and Rotate180 keep the size.
        CenterImage()
        Invalidate()
        RaiseEvent ImageSizeChanged(Me, Nothing)
    End Sub

    Public Sub Rotate180()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        CommitTempLayer()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        image.RotateFlip(RotateFlipType.Rotate180FlipNone)
        _undobuffer.Push(m_Image)
        m_Image = image
        m_SelectionBounds = Rectangle.Empty
        Invalidate()
    End Sub

    Public Sub Rotate90CCW()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        CommitTempLayer()
        Dim image As Image = DirectCast(m_Image.Clone, Image)
        ' Rotate270FlipNone is a 270-degree clockwise turn, that is 90 degrees counter-clockwise.
        image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        _undobuffer.Push(m_Image)
        m_Image = image
        m_SelectionBounds = Rectangle.Empty
        CenterImage()
        Invalidate()
        RaiseEvent ImageSizeChanged(Me, Nothing)
    End Sub

    ' zoom to current selection
    Public Sub ZoomToSelection()
        If (MouseButtons <> MouseButtons.None) Then
            Return 'A hack here... Mouse wheel fires when putting mouse down.
        End If

        ' make sure there is a selection
        If (m_SelectionBounds = Rectangle.Empty) Then Return
        If m_SelectionBounds.Width = 0 Or m_SelectionBounds.Height = 0 Then Return

        ' Centre of the selection in unscrolled canvas pixels; UpdateScroll divides it by the
        ' canvas size to get the fraction to centre the view on.
        Dim rectOffset As Rectangle = Painter.ImageToControl(m_SelectionBounds, m_Zoom, IMAGE_BORDER)

        Dim centerPoint As Point = New Point(rectOffset.X + rectOffset.Width \ 2, _
                                             rectOffset.Y + rectOffset.Height \ 2)

        ' calc new zoom
        Dim newZoom As Double = Math.Min(m_Image.Width / m_SelectionBounds.Width, _
                                         m_Image.Height / m_SelectionBounds.Height)

        ' newZoom is the smaller of the two image-to-selection ratios: a 200x100 image with a
        ' 50x20 selection gives min(4, 5) = 4. SetZoom then clamps it to the 0.1 to 10 range.
        Me.Invalidate()

        ' center based on rectangle center
        SetZoom(newZoom, centerPoint)
    End Sub

#End Region

#Region "Scrolling"

    ''' <summary>
    ''' (-1,-1) has a negative X, which UpdateScroll reads as "keep the current relative centre".
    ''' </summary>
    Private Sub CenterImage()
        UpdateScroll(New Point(-1, -1))
    End Sub

    ' canvas set center
    Private Sub UpdateScroll(ByVal centerPoint As Point)
        ' handle null image, since an invalidate can happen in this case
        If m_Image Is Nothing Then
            Me.AutoScrollPosition = New Point(0, 0)
            Me.AutoScrollMinSize = New Size(0, 0)
        Else
            ' calculate center offset of scroll bars
            Dim scrollPosition As Point = Me.AutoScrollPosition

            ' last centerpoint
            Dim lastCenterX As Double = (scrollPosition.X * -1 + Me.ClientSize.Width / 2) / Me.AutoScrollMinSize.Width
            ' While the canvas size is still zero these Double divisions give infinity or NaN,
            ' which the checks below replace with 0, the top-left.
            Dim lastCenterY As Double = (Me.AutoScrollPosition.Y * -1 + Me.ClientSize.Height / 2) / Me.AutoScrollMinSize.Height

            ' override to specified point
            If centerPoint.X >= 0 Then
                ' Only X is tested, so any point with X ≥ 0 replaces both fractions; callers pass
                ' (-1,-1) to skip this.
                lastCenterX = centerPoint.X / Me.AutoScrollMinSize.Width
                lastCenterY = centerPoint.Y / Me.AutoScrollMinSize.Height
            End If

            ' throw out invalid center points
            If Me.AutoScrollMinSize.Width = 0 Then lastCenterX = 0
            If Me.AutoScrollMinSize.Height = 0 Then lastCenterY = 0

            'get new canvas size
            Dim newSize As Size = New Size(CInt(m_Image.Width * m_Zoom + IMAGE_BORDER * 2), _
                                            CInt(m_Image.Height * m_Zoom + IMAGE_BORDER * 2))

            ' new scroll position
            '    ( total width  * center point percent - half screen width,
            '      total height * center point percent - half screen height )
            Dim newPosition As Point = New Point(CInt(newSize.Width * lastCenterX - Me.ClientSize.Width / 2), _
                                                  CInt(newSize.Height * lastCenterY - Me.ClientSize.Height / 2))

            ' and make sure it's in bounds
            ' width
            If newPosition.X + Me.ClientSize.Width > newSize.Width Then _
              newPosition.X = newSize.Width - Me.ClientSize.Width
            ' height 
            If newPosition.Y + Me.ClientSize.Height > newSize.Height Then _
              newPosition.Y = newSize.Height - Me.ClientSize.Height
            ' minimum
            If newPosition.X < 0 Then newPosition.X = 0
            ' Clamping keeps the view inside the canvas. Continuing the example at zoom 5, the
            ' canvas is 516 wide and 516 × 0.49 − 200 ≈ 54 is kept; a canvas narrower than the
            ' client scrolls to 0.
            If newPosition.Y < 0 Then newPosition.Y = 0

            ' assign
            Me.AutoScrollMinSize = newSize
            ' The size is assigned first because the scroll position is applied within the range
            ' the size defines.
            Me.AutoScrollPosition = newPosition
        End If
    End Sub

#End Region

#Region "Hit testing and cursors"

    ''' <summary>
    ''' Moves the grabbed edge or corner of rect (control pixels) to the Right/Bottom point of
    ''' m_DragBounds for the grip in m_NearHit. Each side keeps at least handleSize, the zoom
    ''' rounded up (one image pixel), and the result is snapped to whole image pixels.
    ''' </summary>
    Private Function AdjustResizeRectangle(ByVal rect As Rectangle) As Rectangle
        Dim handleSize As Integer = CInt(Math.Ceiling(Me.m_Zoom))
        ' With no drag movement yet, the rectangle comes back unchanged and unsnapped.
        If Me.m_DragBounds.Width = 0 And Me.m_DragBounds.Height = 0 Then Return rect

        ' get adjusted boundary
        Select Case Me.m_NearHit
            ' Rect (100,100,200,200) with drag point (150,120) becomes (150,120,150,180); the
            ' right and bottom edges stay at 300.
            Case HitArea.CanvasResizeTopLeft, HitArea.SelectionResizeTopLeft
                rect.Width -= (Me.m_DragBounds.Right - rect.X)
                rect.Height -= (Me.m_DragBounds.Bottom - rect.Y)
                rect.X = Me.m_DragBounds.Right
                rect.Y = Me.m_DragBounds.Bottom
                ' minimum size
                If rect.Height < handleSize Then
                    ' Y moves back so the bottom edge stays put while the height becomes
                    ' handleSize: at zoom 10, Y 295 with height 5 becomes Y 290 with height 10.
                    rect.Y += (rect.Height - handleSize)
                    rect.Height = handleSize
                End If
                If rect.Width < handleSize Then
                    rect.X += (rect.Width - handleSize)
                    rect.Width = handleSize
                End If

            Case HitArea.CanvasResizeTop, HitArea.SelectionResizeTop
                rect.Height -= (Me.m_DragBounds.Bottom - rect.Y)
                rect.Y = Me.m_DragBounds.Bottom
                ' minimum size
                If rect.Height < handleSize Then
                    rect.Y += (rect.Height - handleSize)
                    rect.Height = handleSize
                End If

            ' The top edge moves as in the Top case, and the right edge is set straight from the
            ' drag point; its minimum widens only to the right.
            Case HitArea.CanvasResizeTopRight, HitArea.SelectionResizeTopRight
                rect.Height -= (Me.m_DragBounds.Bottom - rect.Y)
                rect.Y = Me.m_DragBounds.Bottom
                rect.Width = Me.m_DragBounds.Right - rect.X
                ' minimum size
                If rect.Width < handleSize Then
                    rect.Width = handleSize
                End If
                If rect.Height < handleSize Then
                    rect.Y += (rect.Height - handleSize)
                    rect.Height = handleSize
                End If

            Case HitArea.CanvasResizeMiddleLeft, HitArea.SelectionResizeMiddleLeft
                rect.Width -= (Me.m_DragBounds.Right - rect.X)
                rect.X = Me.m_DragBounds.Right
                ' minimum size
                If rect.Width < handleSize Then
                    rect.X += (rect.Width - handleSize)
                    rect.Width = handleSize
                End If

            Case HitArea.CanvasResizeMiddleRight, HitArea.SelectionResizeMiddleRight
                rect.Width = Me.m_DragBounds.Right - rect.X
                ' minimum size
                If rect.Width < handleSize Then
                    rect.Width = handleSize
                End If

            Case HitArea.CanvasResizeBottomLeft, HitArea.SelectionResizeBottomLeft
                rect.Width -= (Me.m_DragBounds.Right - rect.X)
                rect.Height = Me.m_DragBounds.Bottom - rect.Y
                rect.X = Me.m_DragBounds.Right
                ' minimum size
                If rect.Width < handleSize Then
                    rect.X += (rect.Width - handleSize)
                    rect.Width = handleSize
                End If
                If rect.Height < handleSize Then
                    rect.Height = handleSize
                End If

            Case HitArea.CanvasResizeBottom, HitArea.SelectionResizeBottom
                rect.Height = Me.m_DragBounds.Bottom - rect.Y
                ' minimum size
                If rect.Height < handleSize Then
                    rect.Height = handleSize
                End If

            ' The top-left corner stays fixed. A drag past the left or top edge gives a negative
            ' size, which the minimum raises to handleSize.
            Case HitArea.CanvasResizeBottomRight, HitArea.SelectionResizeBottomRight
                rect.Height = Me.m_DragBounds.Bottom - rect.Y
                rect.Width = Me.m_DragBounds.Right - rect.X
                ' minimum size
                If rect.Width < handleSize Then
                    rect.Width = handleSize
                End If
                If rect.Height < handleSize Then
                    rect.Height = handleSize
                End If
        End Select

        ' The round trip snaps to the image grid: at zoom 10, a right edge at control X 154
        ' becomes image 15 and returns as 158.
        Return Painter.ImageToControl(Painter.ControlToImage(rect, Me.m_Zoom, IMAGE_BORDER), Me.m_Zoom, IMAGE_BORDER)
    End Function

    ''' <summary>
    ''' Chooses a resize or move cursor from m_NearHit, or else the current tool's cursor, and
    ''' assigns it only when it is a different object from the one already set.
    ''' </summary>
    Private Sub UpdateCursor()
        ' short circuit if designing the control
        If (Me.DesignMode) Then Return

        Dim cursorNew As Cursor = Me.Cursor

        ' check cursors
        Select Case Me.m_NearHit
            Case HitArea.CanvasResizeTopLeft, HitArea.SelectionResizeTopLeft
                cursorNew = Cursors.SizeNWSE

            Case HitArea.CanvasResizeTop, HitArea.SelectionResizeTop
                cursorNew = Cursors.SizeNS

            Case HitArea.CanvasResizeTopRight, HitArea.SelectionResizeTopRight
                cursorNew = Cursors.SizeNESW

            Case HitArea.CanvasResizeMiddleLeft, HitArea.SelectionResizeMiddleLeft
                cursorNew = Cursors.SizeWE

            Case HitArea.CanvasResizeMiddleRight, HitArea.SelectionResizeMiddleRight
                cursorNew = Cursors.SizeWE

            Case HitArea.CanvasResizeBottomLeft, HitArea.SelectionResizeBottomLeft
                cursorNew = Cursors.SizeNESW

            Case HitArea.CanvasResizeBottom, HitArea.SelectionResizeBottom
                cursorNew = Cursors.SizeNS

            Case HitArea.CanvasResizeBottomRight, HitArea.SelectionResizeBottomRight
                cursorNew = Cursors.SizeNWSE

            Case HitArea.Selection, HitArea.MoveText
                cursorNew = Cursors.SizeAll

            Case Else ' reset to default
                cursorNew = Cursors.Default

                ' get cursor based on draw mode
                Select Case Me.m_ToolMode
                    Case EditorTool.[Select]
                        cursorNew = SelectCursor

                    Case EditorTool.Draw
                        cursorNew = DrawCursor

                    Case EditorTool.Line
                        cursorNew = LineCursor

                    Case EditorTool.EyeDrop
                        cursorNew = ColorPickerCursor

                    Case EditorTool.Fill
                        cursorNew = FillCursor

                    Case EditorTool.Shape
                        cursorNew = ShapeCursor

                    Case EditorTool.Text
                        cursorNew = TextCursor

                    Case EditorTool.[Erase]
                        cursorNew = EraseCursor

                    Case EditorTool.Zoom
                        cursorNew = ZoomCursor

                    ' Pixelate is the only EditorTool value not listed above, so it gets
                    ' PanCursor.
                    Case Else ' Pan or others
                        cursorNew = PanCursor
                End Select
        End Select

        ' set cursor if different
        If Me.Cursor IsNot cursorNew Then
            Me.Cursor = cursorNew
        End If
    End Sub

    ''' <summary>
    ''' Areas are tested in order and each match overwrites the last, so canvas grips win over
    ''' selection grips and the selection body, and the text marker wins over all. Canvas grips use
    ''' the Ceiling-rounded canvas rectangle, as OnPaint does. m_Image must be loaded.
    ''' </summary>
    Private Function GetNearHit(ByVal p As Point) As HitArea
        ' adjust point for panning
        p.Offset(Me.AutoScrollPosition.X * -1, Me.AutoScrollPosition.Y * -1)

        ' The offset above moves p from client to canvas coordinates: AutoScrollPosition is
        ' negative when scrolled, so a scroll of 100 adds 100.
        Dim hit As HitArea = HitArea.None

        ' selection near hits
        If m_SelectionBounds.Width <> 0 AndAlso m_SelectionBounds.Height <> 0 Then
            ' The selection is scaled to control pixels before the tests. Each grip point lies
            ' GRIP_SIZE outside an edge, where OnPaint draws the grips, and NearHit accepts a 6x6
            ' square around it.
            Dim rect As Rectangle = Painter.ImageToControl(m_SelectionBounds, m_Zoom, IMAGE_BORDER)

            ' hit inside?
            If rect.Contains(p) Then
                hit = HitArea.Selection
            End If

            ' top left
            If Painter.NearHit(rect.X - GRIP_SIZE, rect.Y - GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeTopLeft
            End If
            ' top
            If Painter.NearHit(rect.X + rect.Width \ 2, rect.Y - GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeTop
            End If
            ' top right
            If Painter.NearHit(rect.Right + GRIP_SIZE, rect.Y - GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeTopRight
            End If
            ' middle right
            If Painter.NearHit(rect.Right + GRIP_SIZE, rect.Y + rect.Height \ 2, p) Then
                hit = HitArea.SelectionResizeMiddleRight
            End If
            ' bottom right
            If Painter.NearHit(rect.Right + GRIP_SIZE, rect.Bottom + GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeBottomRight
            End If
            ' bottom
            If Painter.NearHit(rect.X + rect.Width \ 2, rect.Bottom + GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeBottom
            End If
            ' bottom left
            If Painter.NearHit(rect.X - GRIP_SIZE, rect.Bottom + GRIP_SIZE, p) Then
                hit = HitArea.SelectionResizeBottomLeft
            End If
            ' middle left
            If Painter.NearHit(rect.X - GRIP_SIZE, rect.Y + rect.Height \ 2, p) Then
                hit = HitArea.SelectionResizeMiddleLeft
            End If
        End If

        ' canvas near hits
        Dim canvasRectangle As RectangleF = New RectangleF(IMAGE_BORDER, IMAGE_BORDER, CSng(m_Image.Width * m_Zoom), CSng(m_Image.Height * m_Zoom))

        ' to int
        Dim canvasRect As Rectangle = Rectangle.Ceiling(canvasRectangle)

        ' top left
        If Painter.NearHit(canvasRect.X - GRIP_SIZE, canvasRect.Y - GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeTopLeft
        End If
        ' top
        If Painter.NearHit(canvasRect.X + canvasRect.Width \ 2, canvasRect.Y - GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeTop
        End If
        ' top right
        If Painter.NearHit(canvasRect.Right + GRIP_SIZE, canvasRect.Y - GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeTopRight
        End If
        ' middle right
        If Painter.NearHit(canvasRect.Right + GRIP_SIZE, canvasRect.Y + canvasRect.Height \ 2, p) Then
            hit = HitArea.CanvasResizeMiddleRight
        End If
        ' bottom right
        If Painter.NearHit(canvasRect.Right + GRIP_SIZE, canvasRect.Bottom + GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeBottomRight
        End If
        ' bottom
        If Painter.NearHit(canvasRect.X + canvasRect.Width \ 2, canvasRect.Bottom + GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeBottom
        End If
        ' bottom left
        If Painter.NearHit(canvasRect.X - GRIP_SIZE, canvasRect.Bottom + GRIP_SIZE, p) Then
            hit = HitArea.CanvasResizeBottomLeft
        End If
        ' middle left
        If Painter.NearHit(canvasRect.X - GRIP_SIZE, canvasRect.Y + canvasRect.Height \ 2, p) Then
            hit = HitArea.CanvasResizeMiddleLeft
        End If

        ' text marker hit
        Dim markerPoint As Point = New Point(CInt(Me.m_MarkerPoint.X * Me.m_Zoom + IMAGE_BORDER), _
                                             CInt(Me.m_MarkerPoint.Y * Me.m_Zoom + IMAGE_BORDER))
        ' The marker box matches DrawTextMarker: it is 15 pixels square, starting ADJ_HANDLE_SIZE
        ' pixels left of the marker and 8 pixels above it.
        If Not (m_MarkerPoint = Point.Empty) Then
            Dim markerRect As New Rectangle(markerPoint.X - ADJ_HANDLE_SIZE, CInt(markerPoint.Y - 8.0), 15, 15)
            If markerRect.Contains(p) Then
                hit = HitArea.MoveText
            End If
        End If

        Return hit
    End Function

#End Region

#Region "Text and selection commits"

    Public Function HasText() As Boolean
        Return Not (m_MarkerPoint = Point.Empty)
    End Function

    ' draw the floating selection layer onto the image
    Public Sub CommitTempLayer()
        ' Does nothing without a floating layer. The merged image is built on a clone before Push
        ' disposes the old m_Image, and the layer is stretched into m_SelectionBounds.
        If m_imgTempLayer IsNot Nothing Then
            Dim image As Image = DirectCast(m_Image.Clone, Image)
            Dim g As Graphics = Graphics.FromImage(image)
            g.DrawImage(m_imgTempLayer, m_SelectionBounds)
            g.Dispose()

            m_imgTempLayer.Dispose()
            m_imgTempLayer = Nothing
            m_SelectionBounds = Rectangle.Empty

            ' save operation
            _undobuffer.Push(m_Image)

            ' update image
            m_Image = image

            ' Clearing the selection removed its grips, so the hit state and cursor are recomputed
            ' from the current pointer position.
            m_NearHit = GetNearHit(Me.PointToClient(Control.MousePosition))
            UpdateCursor()
            Invalidate()
        End If
    End Sub

    ' draw text onto the image and reset text
    Private Function CommitText() As Boolean
        ' Returns whether pending text was merged; with no marker it changes nothing.
        Dim committed As Boolean = False

        ' need to have text first
        If Not (m_MarkerPoint = Point.Empty) Then
            Dim image As Image = DirectCast(m_Image.Clone, Image)
            Dim g As Graphics = Graphics.FromImage(image)
            Painter.DrawText(g, m_sText, Me.Font, _
                     m_MarkerPoint.X, _
                     CSng(m_MarkerPoint.Y - m_TextFontHeight * 0.5), _
                     m_SolidBrush.Color, m_Antialias)
            g.Dispose()

            ' save operation
            _undobuffer.Push(m_Image)

            ' update image
            m_Image = image

            Invalidate()

            ' reset text
            m_MarkerPoint = Point.Empty
            m_sText = ""

            ' The marker was cleared just above, so GetNearHit no longer reports MoveText here.
            ' Any stroke, drag and selection are also cleared, and the caret is stopped.
            m_NearHit = GetNearHit(Me.PointToClient(Control.MousePosition))
            m_DrawPath = Nothing
            m_DragBounds = Rectangle.Empty
            m_SelectionBounds = Rectangle.Empty
            m_TextFlashTimer.Enabled = False
            m_TextCaretBounds = Rectangle.Empty

            UpdateCursor()

            committed = True
        End If

        Return committed
    End Function

#End Region

#Region "Painting"

    ''' <summary>
    ''' Paints in layers: white backing; m_Image, or a clone carrying the current tool's preview and
    ''' floating layer; the pixel grid; the eyedropper box, caret and text marker; the drag and
    ''' selection outlines with grips; and the canvas border. Previews do not touch m_Image, and the
    ''' clone is disposed after drawing.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        Dim canvasRect As Rectangle
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.None
        ' Nearest-neighbour sampling with a half-pixel offset keeps each image pixel a sharp
        ' zoom-by-zoom square on the grid, and no smoothing keeps outlines crisp.
        g.PixelOffsetMode = PixelOffsetMode.Half
        g.InterpolationMode = InterpolationMode.NearestNeighbor

        ' AutoScrollPosition is zero or negative, so this shifts drawing by the scroll amount;
        ' everything below is in canvas coordinates.
        g.TranslateTransform(Me.AutoScrollPosition.X, Me.AutoScrollPosition.Y)

        ' no image
        If m_Image Is Nothing Then
            ' With no image, the string from Class15.smethod_25 is centred in the display area
            ' instead.
            Dim format As StringFormat = DirectCast(StringFormat.GenericDefault.Clone(), StringFormat)
            Dim textBrush As New SolidBrush(Me.ForeColor)
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center
            g.DrawString(Class15.smethod_25(), Me.Font, textBrush, Me.DisplayRectangle, format)
            format.Dispose()
            textBrush.Dispose()
            Return
        End If

        ' Image rectangle in canvas pixels: a 40x30 image at zoom 2.5 gives (8,8,100,75).
        Dim imageRect As RectangleF = New RectangleF(IMAGE_BORDER, IMAGE_BORDER, CSng(m_Image.Width * m_Zoom), CSng(m_Image.Height * m_Zoom))
        canvasRect = Rectangle.Ceiling(imageRect)
        Dim selectionRect As Rectangle = m_SelectionBounds
        Dim bufferImage As Image = Nothing

        ' White under the image, so transparent pixels show white.
        g.FillRectangle(Brushes.White, Rectangle.Ceiling(imageRect))

        Select Case m_NearHit
            Case HitArea.CanvasResizeTopLeft, HitArea.CanvasResizeTop, HitArea.CanvasResizeTopRight, HitArea.CanvasResizeMiddleLeft, HitArea.CanvasResizeMiddleRight, HitArea.CanvasResizeBottomLeft, HitArea.CanvasResizeBottom, HitArea.CanvasResizeBottomRight
                ' While a canvas grip is dragged, canvasRect becomes the previewed new size, which
                ' the dotted border and grips at the end follow; the image itself is drawn at its
                ' current size.
                canvasRect = Painter.NormalizeRectangle(AdjustResizeRectangle(canvasRect))
                g.FillRectangle(Brushes.White, canvasRect)
                g.FillRectangle(Brushes.White, Rectangle.Ceiling(imageRect))

            Case HitArea.SelectionResizeTopLeft, HitArea.SelectionResizeTop, HitArea.SelectionResizeTopRight, HitArea.SelectionResizeMiddleLeft, HitArea.SelectionResizeMiddleRight, HitArea.SelectionResizeBottomLeft, HitArea.SelectionResizeBottom, HitArea.SelectionResizeBottomRight
                ' Same calculation as in SelectionRegion; here it only moves where the floating
                ' layer and the selection grips are drawn.
                Dim resizedRect As Rectangle = Painter.ControlToImage( _
                  Painter.NormalizeRectangle( _
                    AdjustResizeRectangle(Painter.ImageToControl(m_SelectionBounds, m_Zoom, IMAGE_BORDER))), _
                  m_Zoom, IMAGE_BORDER)
                selectionRect = resizedRect

            Case HitArea.Selection
                Dim movedRect As Rectangle = m_SelectionBounds
                Dim moveOffset As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)
                movedRect.Offset(moveOffset.Width, moveOffset.Height)
                selectionRect = movedRect

            Case Else
                g.FillRectangle(Brushes.White, canvasRect)
                g.FillRectangle(Brushes.White, Rectangle.Ceiling(imageRect))

                ' A tool preview is drawn only when the pointer is on no grip, selection body or
                ' text marker.
                Select Case m_ToolMode
                    Case EditorTool.[Select]

                    Case EditorTool.Draw
                        ' The stroke is drawn in image pixels onto a clone, which is shown zoomed
                        ' below and then disposed.
                        If m_DrawPath IsNot Nothing Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim drawGraphics As Graphics = Graphics.FromImage(bufferImage)
                            If m_Antialias Then
                                drawGraphics.SmoothingMode = SmoothingMode.AntiAlias
                            End If
                            drawGraphics.DrawPath(m_Pen, m_DrawPath)
                            drawGraphics.Dispose()
                            ' The bounds check guards SetPixel, which throws for coordinates off
                            ' the bitmap.
                            If Not m_Antialias AndAlso New Rectangle(Point.Empty, bufferImage.Size).Contains(Point.Round(m_DrawPath.PathPoints(0))) Then
                                ' Without antialiasing, the first point's pixel is set directly,
                                ' so the start of a stroke on the image is always marked.
                                DirectCast(bufferImage, Bitmap).SetPixel(CInt(m_DrawPath.PathPoints(0).X), CInt(m_DrawPath.PathPoints(0).Y), m_Pen.Color)
                            End If
                        End If

                    Case EditorTool.Line
                        ' Or, not And: a horizontal or vertical drag has one zero dimension and
                        ' still draws.
                        If Not (m_DragBounds.Width = 0) Or Not (m_DragBounds.Height = 0) Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim lineGraphics As Graphics = Graphics.FromImage(bufferImage)
                            If m_Antialias Then
                                lineGraphics.SmoothingMode = SmoothingMode.AntiAlias
                            End If
                            Dim lineRect As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)
                            ' The line runs from the converted drag's X,Y to its Right,Bottom, so
                            ' a drag up or to the left (negative size) keeps its direction.
                            lineGraphics.DrawLine(m_Pen, lineRect.X, lineRect.Y, lineRect.Right, lineRect.Bottom)
                            lineGraphics.Dispose()
                        End If

                    Case EditorTool.Shape
                        If Not (m_DragBounds.Width = 0) Or Not (m_DragBounds.Height = 0) Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim shapeGraphics As Graphics = Graphics.FromImage(bufferImage)
                            If m_Antialias Then
                                shapeGraphics.SmoothingMode = SmoothingMode.AntiAlias
                            End If
                            Dim shapeRect As Rectangle = Painter.ControlToImage(m_DragBounds, m_Zoom, IMAGE_BORDER)

                            Select Case m_ShapeType
                                Case ShapeKind.Rectangle, ShapeKind.FilledRectangle
                                    ' A cloned pen with Miter joins gives square rectangle corners
                                    ' without changing the Round join of m_Pen.
                                    Dim rectPen As Pen = DirectCast(m_Pen.Clone(), Pen)
                                    rectPen.LineJoin = LineJoin.Miter
                                    shapeRect = Painter.NormalizeRectangle(shapeRect)
                                    If m_ShapeType = ShapeKind.FilledRectangle Then
                                        shapeGraphics.FillRectangle(m_FillBrush, shapeRect)
                                    End If
                                    shapeGraphics.DrawRectangle(rectPen, shapeRect)
                                    rectPen.Dispose()

                                Case ShapeKind.FilledRoundedRectangle, ShapeKind.RoundedRectangle
                                    Dim roundedPath As New GraphicsPath()
                                    shapeRect = Painter.NormalizeRectangle(shapeRect)
                                    ' Corners have a fixed 10-pixel diameter at any rectangle
                                    ' size. The arcs are added clockwise from the bottom-left
                                    ' corner, and GraphicsPath joins consecutive arcs with
                                    ' straight edges.
                                    roundedPath.AddArc(shapeRect.Left, shapeRect.Bottom - 10, 10, 10, 90, 90)
                                    roundedPath.AddArc(shapeRect.Left, shapeRect.Top, 10, 10, 180, 90)
                                    roundedPath.AddArc(shapeRect.Right - 10, shapeRect.Top, 10, 10, 270, 90)
                                    roundedPath.AddArc(shapeRect.Right - 10, shapeRect.Bottom - 10, 10, 10, 0, 90)
                                    roundedPath.CloseFigure()
                                    If m_ShapeType = ShapeKind.FilledRoundedRectangle Then
                                        shapeGraphics.FillPath(m_FillBrush, roundedPath)
                                    End If
                                    shapeGraphics.DrawPath(m_Pen, roundedPath)
                                    roundedPath.Dispose()

                                Case ShapeKind.Circle, ShapeKind.FilledCircle
                                    shapeRect = Painter.NormalizeRectangle(shapeRect)
                                    If m_ShapeType = ShapeKind.FilledCircle Then
                                        shapeGraphics.FillEllipse(m_FillBrush, shapeRect)
                                    End If
                                    shapeGraphics.DrawEllipse(m_Pen, shapeRect)

                                Case ShapeKind.Arrow
                                    ' The rectangle is not normalized here, so the arrow keeps its
                                    ' direction, with its tip at the drag's Right,Bottom.
                                    Painter.DrawArrow(shapeGraphics, New Point(shapeRect.X, shapeRect.Y), New Point(shapeRect.Right, shapeRect.Bottom), m_Pen)
                            End Select

                            shapeGraphics.Dispose()
                        End If

                    Case EditorTool.Text
                        If Not (m_MarkerPoint = Point.Empty) Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim textGraphics As Graphics = Graphics.FromImage(bufferImage)
                            Painter.DrawText(textGraphics, m_sText, Me.Font, m_MarkerPoint.X, CSng(m_MarkerPoint.Y - m_TextFontHeight * 0.5), m_SolidBrush.Color, m_Antialias)
                            textGraphics.Dispose()
                        End If

                    Case EditorTool.[Erase]
                        If m_DrawPath IsNot Nothing Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim eraseGraphics As Graphics = Graphics.FromImage(bufferImage)
                            ' SourceCopy replaces the pixels under the stroke outright, alpha
                            ' included, instead of blending the pen over them.
                            eraseGraphics.CompositingMode = CompositingMode.SourceCopy
                            eraseGraphics.DrawPath(m_Pen, m_DrawPath)
                            eraseGraphics.Dispose()
                            If Not m_Antialias AndAlso New Rectangle(Point.Empty, bufferImage.Size).Contains(Point.Round(m_DrawPath.PathPoints(0))) Then
                                DirectCast(bufferImage, Bitmap).SetPixel(CInt(m_DrawPath.PathPoints(0).X), CInt(m_DrawPath.PathPoints(0).Y), Color.White)
                            End If
                        End If

                    Case EditorTool.Pixelate
                        ' A preview needs m_imgBuff. The same rectangle is used as source and
                        ' destination, so only the dragged area of that image shows through.
                        If (Not (m_DragBounds.Width = 0) Or Not (m_DragBounds.Height = 0)) AndAlso m_imgBuff IsNot Nothing Then
                            bufferImage = DirectCast(m_Image.Clone(), Image)
                            Dim pixelGraphics As Graphics = Graphics.FromImage(bufferImage)
                            Dim pixelRect As Rectangle = Painter.ControlToImage(Painter.NormalizeRectangle(m_DragBounds), m_Zoom, IMAGE_BORDER)
                            pixelGraphics.DrawImage(m_imgBuff, pixelRect, pixelRect, GraphicsUnit.Pixel)
                            pixelGraphics.Dispose()
                        End If
                End Select
        End Select

        ' draw floating selection layer
        If m_imgTempLayer IsNot Nothing Then
            ' The floating layer goes over any preview, stretched into selectionRect, which
            ' follows a move or resize in progress.
            If bufferImage Is Nothing Then
                bufferImage = DirectCast(m_Image.Clone(), Image)
            End If
            Dim layerGraphics As Graphics = Graphics.FromImage(bufferImage)
            layerGraphics.DrawImage(m_imgTempLayer, selectionRect)
            layerGraphics.Dispose()
        End If

        ' draw image
        If bufferImage IsNot Nothing Then
            ' The composed clone is disposed right after drawing, because it is rebuilt on every
            ' paint.
            g.DrawImage(bufferImage, imageRect)
            bufferImage.Dispose()
        Else
            g.DrawImage(m_Image, imageRect)
        End If

        ' pixel grid
        If m_ShowPixelGrid AndAlso m_Zoom > 4 Then
            ' The grid appears only above zoom 4 and draws Width−1 and Height−1 interior lines: at
            ' zoom 5 a 3-pixel-wide image gets lines at X 13 and 18.
            Dim gridPen As Pen = Pens.Black
            Dim gridBottom As Integer = CInt(m_Image.Height * m_Zoom + IMAGE_BORDER)
            Dim gridRight As Integer = CInt(m_Image.Width * m_Zoom + IMAGE_BORDER)
            Dim gridPosition As Single = IMAGE_BORDER
            For x As Integer = 0 To m_Image.Width - 2
                gridPosition = CSng(gridPosition + m_Zoom)
                g.DrawLine(gridPen, CInt(gridPosition), IMAGE_BORDER, CInt(gridPosition), gridBottom)
            Next
            gridPosition = IMAGE_BORDER
            For y As Integer = 0 To m_Image.Height - 2
                gridPosition = CSng(gridPosition + m_Zoom)
                g.DrawLine(gridPen, IMAGE_BORDER, CInt(gridPosition), gridRight, CInt(gridPosition))
            Next
        End If

        ' color picker info
        If m_ToolMode = EditorTool.EyeDrop And Not (m_ColorBorder = Rectangle.Empty) Then
            ' m_ColorBorder is already in canvas pixels; the picked colour is written into the box
            ' as text by ColorConverter.
            g.FillRectangle(Brushes.AliceBlue, m_ColorBorder)
            g.DrawRectangle(Pens.DarkBlue, m_ColorBorder)
            ' Static locals in an instance method persist per control, so this converter, like
            ' dotPen below, is created once and reused on every paint.
            Static converter As New ColorConverter()
            Dim colorFormat As StringFormat = DirectCast(StringFormat.GenericDefault.Clone(), StringFormat)
            colorFormat.Alignment = StringAlignment.Center
            g.DrawString(converter.ConvertToString(m_PickedColor), Control.DefaultFont, Brushes.Black, m_ColorBorder, colorFormat)
            colorFormat.Dispose()
        End If

        ' text caret
        If m_ToolMode = EditorTool.Text AndAlso Not (m_TextCaretBounds = Rectangle.Empty) Then
            g.FillRectangle(Brushes.Black, m_TextCaretBounds)
        End If

        ' text marker
        If m_ToolMode = EditorTool.Text AndAlso Not (m_MarkerPoint = Point.Empty) Then
            Dim markerPosition As Point = New Point(CInt(m_MarkerPoint.X * m_Zoom + IMAGE_BORDER), CInt(m_MarkerPoint.Y * m_Zoom + IMAGE_BORDER))
            Painter.DrawTextMarker(g, markerPosition.X, markerPosition.Y)
        End If

        ' Defaults are restored before the outlines, so selection rectangles and grips are drawn
        ' without the half-pixel offset used for image pixels.
        g.SmoothingMode = SmoothingMode.Default
        g.InterpolationMode = InterpolationMode.Default
        g.PixelOffsetMode = PixelOffsetMode.Default

        ' drag rectangle
        If m_NearHit = HitArea.None AndAlso (m_ToolMode = EditorTool.[Select] Or m_ToolMode = EditorTool.Zoom Or m_ToolMode = EditorTool.Pixelate) AndAlso (Not (m_DragBounds.Width = 0) Or Not (m_DragBounds.Height = 0)) Then
            ' The round trip snaps the drag rectangle to whole image pixels; Pixelate drags get an
            ' outline without the fill.
            Painter.DrawSelectionRectangle(g, Painter.ImageToControl(Painter.ControlToImage(Painter.NormalizeRectangle(m_DragBounds), m_Zoom, IMAGE_BORDER), m_Zoom, IMAGE_BORDER), m_ToolMode = EditorTool.Pixelate)
        End If

        ' selection with grips
        If selectionRect.Width <> 0 AndAlso selectionRect.Height <> 0 Then
            ' Eight grips at the corners and edge midpoints, GRIP_SIZE outside, at the same points
            ' GetNearHit tests.
            Dim gripRect As Rectangle = Painter.ImageToControl(selectionRect, m_Zoom, IMAGE_BORDER)
            Painter.DrawSelectionRectangle(g, gripRect, False)
            Painter.DrawGrip(g, gripRect.X - GRIP_SIZE, gripRect.Y - GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.X + gripRect.Width \ 2, gripRect.Y - GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.Right + GRIP_SIZE, gripRect.Y - GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.Right + GRIP_SIZE, gripRect.Y + gripRect.Height \ 2)
            Painter.DrawGrip(g, gripRect.Right + GRIP_SIZE, gripRect.Bottom + GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.X + gripRect.Width \ 2, gripRect.Bottom + GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.X - GRIP_SIZE, gripRect.Bottom + GRIP_SIZE)
            Painter.DrawGrip(g, gripRect.X - GRIP_SIZE, gripRect.Y + gripRect.Height \ 2)
        End If

        ' canvas border with grips
        g.DrawRectangle(Pens.Gray, Rectangle.Ceiling(imageRect))
        ' The gray line marks the current image edge and the dotted line the canvas rectangle; the
        ' two differ only while a canvas grip is dragged.
        Static dotPen As New Pen(Color.Black)
        dotPen.DashStyle = DashStyle.Dot
        g.DrawRectangle(dotPen, canvasRect)
        Painter.DrawGrip(g, canvasRect.X - GRIP_SIZE, canvasRect.Y - GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.X + canvasRect.Width \ 2, canvasRect.Y - GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.Right + GRIP_SIZE, canvasRect.Y - GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.Right + GRIP_SIZE, canvasRect.Y + canvasRect.Height \ 2)
        Painter.DrawGrip(g, canvasRect.Right + GRIP_SIZE, canvasRect.Bottom + GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.X + canvasRect.Width \ 2, canvasRect.Bottom + GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.X - GRIP_SIZE, canvasRect.Bottom + GRIP_SIZE)
        Painter.DrawGrip(g, canvasRect.X - GRIP_SIZE, canvasRect.Y + canvasRect.Height \ 2)
    End Sub

#End Region

#Region "Input"

    ' control point to image point
    Private Function ControlToImagePoint(ByVal p As Point) As Point
        ' Subtracting half a zoomed pixel before CInt rounds turns rounding into picking the pixel
        ' under the point: at zoom 10 with no scroll, X 35 gives (35 − 8 − 5) / 10 = 2.2, so pixel
        ' 2, whose cell spans 28 to 38.
        Dim x As Integer = CInt((Me.AutoScrollPosition.X * -1 + p.X - IMAGE_BORDER - m_Zoom * 0.5) / m_Zoom)
        Return New Point(x, CInt((Me.AutoScrollPosition.Y * -1 + p.Y - IMAGE_BORDER - m_Zoom * 0.5) / m_Zoom))
    End Function

    ' true when more than one mouse button is down
    Private Function IsMultipleButtonsDown(ByVal e As MouseEventArgs) As Boolean
        ' Control.MouseButtons may not include the event's own button, so that button is OR-ed in;
        ' a value equal to a single flag or to None means at most one button is down.
        Dim buttons As MouseButtons = Control.MouseButtons
        If (buttons And e.Button) <> e.Button Then
            buttons = buttons Or e.Button
        End If

        Select Case buttons
            Case MouseButtons.Left, MouseButtons.Middle, MouseButtons.None, MouseButtons.Right, MouseButtons.XButton1, MouseButtons.XButton2
                Return False
            Case Else
                Return True
        End Select
    End Function

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)

        ' Leaving the control hides the eyedropper box. Its canvas rectangle, widened by 2 on each
        ' side, is shifted by AutoScrollPosition into client coordinates for Invalidate.
        If m_ToolMode = EditorTool.EyeDrop Then
            If Not (m_ColorBorder = Rectangle.Empty) Then
                Me.Invalidate(New Rectangle(m_ColorBorder.X - 2 + Me.AutoScrollPosition.X, _
                                            m_ColorBorder.Y - 2 + Me.AutoScrollPosition.Y, _
                                            m_ColorBorder.Width + 4, m_ColorBorder.Height + 4))
            End If
            m_ColorBorder = Rectangle.Empty
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)

        ' Escape merges a floating selection but discards pending text: m_sText and the marker are
        ' cleared instead of calling CommitText.
        If e.KeyCode = Keys.Escape Then
            CommitTempLayer()
            EndStroke()
            m_SelectionBounds = Rectangle.Empty
            m_sText = ""
            m_MarkerPoint = Point.Empty
            m_TextFlashTimer.Enabled = False
            m_TextCaretBounds = Rectangle.Empty
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        If Not (m_MarkerPoint = Point.Empty) Then
            ' Control characters are ignored except carriage return, which is inserted into the
            ' text; Backspace and the arrow keys are handled in OnKeyUp.
            If Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> vbCr Then Return

            ' Inserts at the caret index, then calls the tick handler with Nothing, which restarts
            ' the blink and redraws the caret at its new position.
            m_sText = m_sText.Insert(m_TextPosition, CStr(e.KeyChar))
            m_TextPosition += 1
            TextFlashTimer_Tick(Nothing, Nothing)
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)

        If m_MarkerPoint = Point.Empty Then Return

        Select Case e.KeyCode
            Case Keys.Back
                ' Clamping first keeps Remove inside the string: with text "abc" and position 2,
                ' "b" is removed, giving "ac" and position 1.
                If m_TextPosition > m_sText.Length Then m_TextPosition = m_sText.Length
                If m_TextPosition > 0 Then
                    m_sText = m_sText.Remove(m_TextPosition - 1, 1)
                    m_TextPosition -= 1
                    TextFlashTimer_Tick(Nothing, Nothing)
                    Invalidate()
                End If

            Case Keys.Left
                ' Left and Right only move the caret, clamped to 0 through the text length, and
                ' redraw it without repainting the text.
                m_TextPosition -= 1
                If m_TextPosition < 0 Then m_TextPosition = 0
                TextFlashTimer_Tick(Nothing, Nothing)

            Case Keys.Right
                m_TextPosition += 1
                If m_TextPosition > m_sText.Length Then m_TextPosition = m_sText.Length
                TextFlashTimer_Tick(Nothing, Nothing)
        End Select
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' When GClass28.smethod_1 returns True the message is treated as handled and goes no
        ' further, not even to the base class.
        If GClass28.smethod_1(Me, m) Then Return

        Dim delta As Integer

        ' ctrl + mouse wheel zooms
        If m.Msg = &H20A AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso m_DragBounds = Rectangle.Empty Then
            ' &H20A is WM_MOUSEWHEEL. With Ctrl held and no drag in progress, the wheel zooms and
            ' the message is not passed on, so the view does not also scroll.
            Try
                delta = -1
                Try
                    ' The wheel delta is the signed high word of wParam, and the arithmetic shift
                    ' keeps its sign, so a negative value zooms out. If the conversion throws,
                    ' delta stays −1 and the wheel zooms out.
                    delta = CInt(m.WParam) >> 16
                Catch innerEx As Exception
                End Try

                If delta < 0 Then
                    ZoomOut()
                    Return
                End If
                ZoomIn()
            Catch ex As Exception
            End Try
        Else
            MyBase.WndProc(m)
            ' Other messages go to the base handler first, then to GClass28.smethod_2.
            GClass28.smethod_2(Me, m)
        End If
    End Sub

    ' next or previous zoom step
    Private Function GetNextZoomStep(ByVal currentZoom As Double, ByVal zoomIn As Boolean) As Double
        ' Zoom steps in percent, built on first use and kept per control: 10 to 90 by 10, 100 to
        ' 175 by 25 and 200 to 1000 by 100, 22 values in all.
        Static zoomSteps As List(Of Integer) = Nothing

        If zoomSteps Is Nothing Then
            zoomSteps = New List(Of Integer)
            For stepValue As Integer = 10 To 99 Step 10
                zoomSteps.Add(stepValue)
            Next
            For stepValue As Integer = 100 To 199 Step 25
                zoomSteps.Add(stepValue)
            Next
            For stepValue As Integer = 200 To 1000 Step 100
                zoomSteps.Add(stepValue)
            Next
        End If

        ' Works in percent. Zooming in from 1.0 (100) returns the first step above it, 1.25;
        ' zooming out returns the last step below it, 0.9. The strict comparisons skip a step
        ' equal to the current zoom.
        Dim percent As Double = currentZoom * 100

        If zoomIn Then
            For i As Integer = 0 To zoomSteps.Count - 1
                If zoomSteps(i) > percent Then
                    Return zoomSteps(i) / 100
                End If
            Next
        Else
            For i As Integer = zoomSteps.Count - 1 To 0 Step -1
                If zoomSteps(i) < percent Then
                    Return zoomSteps(i) / 100
                End If
            Next
        End If

        ' With no step beyond the current value, as when zooming in at 10 or out at 0.1, the zoom
        ' comes back unchanged.
        Return currentZoom
    End Function

    ' flash the text caret
    Private Sub TextFlashTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_TextFlashTimer.Tick
        ' restart the timer when called directly
        If sender Is Nothing Then
            ' Turning the timer off and on restarts its 500 ms interval, so a direct call after a
            ' key press begins a full visible period.
            m_TextFlashTimer.Enabled = False
            m_TextFlashTimer.Enabled = True
        End If

        If m_MarkerPoint = Point.Empty Then
            m_TextCaretBounds = Rectangle.Empty
            m_TextFlashTimer.Enabled = False
            Return
        End If

        Dim caret As Rectangle = m_TextCaretBounds
        ' A timer tick toggles the caret between shown and hidden. A direct call (sender Nothing)
        ' recomputes and shows it, first invalidating the old position so it is erased.
        If caret = Rectangle.Empty Or sender Is Nothing Then
            If Not (caret = Rectangle.Empty) Then
                caret.Offset(Me.AutoScrollPosition)
                Me.Invalidate(caret)
            End If

            ' The caret top sits 1.5 zoomed font heights above the marker: marker (10,20), zoom 2
            ' and font height 12 give (28, 12). It then moves by the measured offset of the text
            ' up to m_TextPosition.
            Dim caretPoint As Point = New Point(CInt(m_MarkerPoint.X * m_Zoom + IMAGE_BORDER), _
                                                CInt(m_MarkerPoint.Y * m_Zoom + IMAGE_BORDER - m_TextFontHeight * m_Zoom * 1.5))
            Dim caretOffset As PointF = Painter.MeasureCaretPosition(Nothing, m_sText, m_TextPosition, Me.Font, 0, 0, m_Antialias)
            caretPoint.Offset(CInt(Math.Round(caretOffset.X * m_Zoom)), CInt(Math.Round(caretOffset.Y * m_Zoom)))
            ' Two canvas pixels wide and one zoomed font height tall.
            caret = New Rectangle(caretPoint.X, caretPoint.Y, 2, CInt(m_TextFontHeight * m_Zoom))
            m_TextCaretBounds = caret
        Else
            m_TextCaretBounds = Rectangle.Empty
        End If

        ' The stored bounds stay in canvas coordinates; only the copy passed to Invalidate is
        ' moved by the scroll offset into client coordinates.
        caret.Offset(Me.AutoScrollPosition)
        Me.Invalidate(caret)
    End Sub

#End Region

#End Region

#Region "Events"

    Public Event ImageChanged As ImageChangedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event ColorPicked As ColorPickedEventHandler
    ''' <summary>
    ''' Raised with Nothing as EventArgs; SetZoom raises ZoomChanged, and undo, redo, crop and the
    ''' quarter turns raise ImageSizeChanged.
    ''' </summary>
    Public Event ZoomChanged As ZoomChangedEventHandler
    Public Event ImageSizeChanged As ImageSizeChangedEventHandler

#End Region

#Region "Image filters"

    ''' <summary>
    ''' Shared pixel filters, each returning a new 32-bit ARGB bitmap and leaving the source
    ''' untouched. Each one copies the locked pixels into an Integer array, works on that array and
    ''' writes it back in one go.
    ''' </summary>
    Public NotInheritable Class ImageFilters

        ' flood fill from a point
        Public Shared Function FloodFill(ByVal source As Image, _
                                         ByVal point As Point, _
                                         ByVal color As Color, _
                                         ByVal tolerance As Double) As Image
            ' get dimension values
            Dim width As Integer = source.Width
            ' The source is first drawn into a new Bitmap(width, height), whose default format is
            ' 32bpp ARGB: four bytes per pixel and no row padding, so pixel (x, y) sits at index y
            ' × width + x in the Integer array.
            Dim height As Integer = source.Height

            ' create return image
            Dim returnImage As New Bitmap(width, height)
            ' also create graphics object 
            Dim g As Graphics = Graphics.FromImage(returnImage)

            ' make an exact copy
            g.DrawImage(source, 0, 0)

            Dim fillColor As PixelData
            Dim currentColor As PixelData
            Dim targetColor As PixelData

            ' now lock bits till the end
            Dim bitmapData As BitmapData = returnImage.LockBits( _
              New Rectangle(0, 0, width, height), _
              ImageLockMode.ReadWrite, returnImage.PixelFormat)

            ' done marks pixels already examined, so each pixel is tested at most once even when
            ' several neighbours queue it.
            Dim pixels() As Integer = New Integer(width * height - 1) {}
            Dim done() As Boolean = New Boolean(width * height - 1) {}
            ' pull int data
            Marshal.Copy(bitmapData.Scan0, pixels, 0, pixels.Length)

            ' color
            fillColor.Argb = color.ToArgb()

            ' target (start)
            targetColor.Argb = pixels(point.Y * width + point.X)

            ' Breadth-first queue of pixel indices. point must lie inside the image, since its
            ' index is not range-checked.
            Dim queue As New Queue(Of Integer)

            ' first enqueue the incoming point
            queue.Enqueue(point.Y * width + point.X)

            Do While queue.Count > 0
                Dim currentIndex As Integer = queue.Dequeue()

                ' do we need to deal with this pixel?
                If Not done(currentIndex) Then
                    ' we do now
                    done(currentIndex) = True

                    ' within tolerance? then set it and check neighbours
                    currentColor.Argb = pixels(currentIndex)
                    ' Each pixel is compared with the start pixel, not with its neighbour, and the
                    ' test is strict: tolerance 0 fills nothing, and 0.1 fills pixels within 25
                    ' per channel of the start colour. Alpha is not compared.
                    If currentColor.GetDifference(targetColor) < tolerance Then
                        ' set it
                        pixels(currentIndex) = fillColor.Argb

                        ' The column guards west and east so a row end does not wrap to the next
                        ' row, and the array bounds guard north and south. With width 10, index 19
                        ' is x 9, so east (20) is skipped.
                        Dim x As Integer = currentIndex Mod width
                        Dim n As Integer = currentIndex - width
                        Dim s As Integer = currentIndex + width
                        Dim w As Integer = currentIndex - 1
                        Dim eastIndex As Integer = currentIndex + 1
                        ' west
                        If x > 0 AndAlso Not done(w) Then queue.Enqueue(w)
                        ' east
                        If x < width - 1 AndAlso Not done(eastIndex) Then queue.Enqueue(eastIndex)
                        ' north
                        If n >= 0 AndAlso Not done(n) Then queue.Enqueue(n)
                        ' south
                        If s < pixels.Length AndAlso Not done(s) Then queue.Enqueue(s)
                    End If
                End If
            Loop

            ' put pixels back
            Marshal.Copy(pixels, 0, bitmapData.Scan0, pixels.Length)

            ' unlock bits
            returnImage.UnlockBits(bitmapData)

            ' dispose of the graphics object
            g.Dispose()

            Return returnImage
        End Function

        ' convert image to gray scale
        Public Shared Function ToGrayscale(ByVal source As Image) As Image
            ' Same copy, lock and rewrite steps as FloodFill, on a fresh 32bpp ARGB bitmap.
            Dim g As Graphics
            Dim result As New Bitmap(source.Width, source.Height)
            'buffer image
            g = Graphics.FromImage(result)
            g.DrawImage(source, 0, 0)

            Dim pixel As PixelData
            Dim value As Integer

            Dim rect As Rectangle = New Rectangle(0, 0, result.Width, result.Height)
            Dim bitmapData As BitmapData = result.LockBits(rect, ImageLockMode.ReadWrite, result.PixelFormat)
            'get raw data
            Dim pixels() As Integer = New Integer(result.Width * result.Height - 1) {}
            Marshal.Copy(bitmapData.Scan0, pixels, 0, pixels.Length)

            ' create a brightness value based on the color information
            For i As Integer = 0 To pixels.Length - 1
                pixel.Argb = pixels(i)
                ' Weighted sum of the colour channels, with alpha kept; the weights total 1, so
                ' the value fits a byte. Pure red gives 76, pure green 150, pure blue 29.
                value = CInt(pixel.R * 0.299 + pixel.G * 0.587 + pixel.B * 0.114)
                ' apply
                pixel.B = CByte(value)
                pixel.G = CByte(value)
                pixel.R = CByte(value)
                pixels(i) = pixel.Argb
            Next

            'set changed data back to image
            Marshal.Copy(pixels, 0, bitmapData.Scan0, pixels.Length)
            'unlock image
            result.UnlockBits(bitmapData)
            'dispose of the graphics object
            g.Dispose()
            Return result
        End Function

        ' pixelate an image with blocks of the given size
        Public Shared Function Pixelate(ByVal source As Bitmap, ByVal blockSize As Integer) As Bitmap
            Dim width As Integer = source.Width
            Dim height As Integer = source.Height
            Dim result As New Bitmap(width, height)

            Dim g As Graphics = Graphics.FromImage(result)
            g.DrawImageUnscaled(source, 0, 0)
            g.Dispose()

            ' lock bits
            Dim bitmapData As BitmapData = result.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.ReadWrite, result.PixelFormat)
            Dim pixels() As Integer = New Integer(width * height - 1) {}
            ' copy image
            Marshal.Copy(bitmapData.Scan0, pixels, 0, pixels.Length)

            Dim count As Integer
            Dim alphas As Integer
            Dim reds As Integer
            Dim greens As Integer
            Dim blues As Integer
            Dim average As Color
            Dim newColor As Integer

            ' Blocks start every blockSize pixels, and edge blocks are clipped to the image: width
            ' 10 with blockSize 4 gives blocks at X 0, 4 and 8, the last two pixels wide.
            For x As Integer = 0 To width - 1 Step blockSize
                For y As Integer = 0 To height - 1 Step blockSize
                    count = 0
                    alphas = 0
                    reds = 0
                    greens = 0
                    blues = 0

                    ' sum the block
                    For px As Integer = x To Math.Min(x + blockSize - 1, width - 1)
                        For py As Integer = y To Math.Min(y + blockSize - 1, height - 1)
                            average = Color.FromArgb(pixels(px + py * width))
                            count += 1
                            alphas += average.A
                            reds += average.R
                            greens += average.G
                            blues += average.B
                        Next
                    Next

                    ' Integer division truncates each channel average; count is at least 1 because
                    ' every block holds its own start pixel.
                    average = Color.FromArgb(alphas \ count, reds \ count, greens \ count, blues \ count)
                    newColor = average.ToArgb()

                    ' fill the block
                    For px As Integer = x To Math.Min(x + blockSize - 1, width - 1)
                        For py As Integer = y To Math.Min(y + blockSize - 1, height - 1)
                            pixels(px + py * width) = newColor
                        Next
                    Next
                Next
            Next

            Marshal.Copy(pixels, 0, bitmapData.Scan0, pixels.Length)
            result.UnlockBits(bitmapData)
            Return result
        End Function

        ''' <summary>
        ''' Explicit layout lays the four bytes over Argb. On little-endian hardware the low byte of
        ''' a 32-bit ARGB value is blue, so B, G, R and A at offsets 0 to 3 match Color.ToArgb and
        ''' the in-memory pixel order of 32bpp ARGB bitmaps.
        ''' </summary>
        <StructLayout(LayoutKind.Explicit)> _
        Private Structure PixelData
            <FieldOffset(0)> Public Argb As Integer
            <FieldOffset(0)> Public B As Byte
            <FieldOffset(1)> Public G As Byte
            <FieldOffset(2)> Public R As Byte
            <FieldOffset(3)> Public A As Byte

            Public Function ToColor() As Color
                Return Color.FromArgb(A, R, G, B)
            End Function

            Public Function GetDifference(ByVal other As PixelData) As Double
                ' Largest single-channel difference scaled to 0..1, with alpha ignored; converting
                ' to Integer first lets a difference go negative before Abs. Target (200,100,50)
                ' against (210,90,50) gives max(10,10,0)/255 ≈ 0.039.
                Return Math.Max(Math.Max(Math.Abs(CInt(B) - CInt(other.B)), Math.Abs(CInt(G) - CInt(other.G))), Math.Abs(CInt(R) - CInt(other.R))) / 255
            End Function
        End Structure

    End Class

#End Region

#Region "Drawing helpers"

    Partial Private NotInheritable Class Painter
        ''' <summary>
        ''' Shadows are drawn this many pixels down and right of the shape.
        ''' </summary>
        Private Const SHADOW_DISPLACEMENT As Integer = 6

        Private Shared s_TextFormat As StringFormat

        ''' <summary>
        ''' The typographic format is cloned so its flags can be changed: trailing spaces are
        ''' measured, lines do not wrap, and glyph parts may overhang the layout rectangle.
        ''' </summary>
        Shared Sub New()
            s_TextFormat = DirectCast(StringFormat.GenericTypographic.Clone(), StringFormat)
            s_TextFormat.FormatFlags = s_TextFormat.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap Or StringFormatFlags.FitBlackBox
        End Sub

        ''' <summary>
        ''' Six passes with a nearly transparent gray pen, each one pixel wider, build a shadow that
        ''' is darkest along its centre; the container restores the caller's transform afterwards.
        ''' </summary>
        Public Shared Sub DrawPathShadow(ByVal g As Graphics, ByVal path As GraphicsPath, ByVal pen As Pen)
            Dim container As GraphicsContainer = g.BeginContainer()
            g.TranslateTransform(SHADOW_DISPLACEMENT, SHADOW_DISPLACEMENT)
            Dim shadowPen As New Pen(Color.FromArgb(10, Color.DimGray), pen.Width)
            shadowPen.LineJoin = LineJoin.Round
            shadowPen.EndCap = LineCap.Round
            shadowPen.StartCap = LineCap.Round
            For i As Integer = 0 To 5
                g.DrawPath(shadowPen, path)
                shadowPen.Width += 1
            Next
            shadowPen.Dispose()
            g.EndContainer(container)
        End Sub

        Public Shared Sub DrawArrowShadow(ByVal g As Graphics, ByVal startPoint As Point, ByVal endPoint As Point, ByVal pen As Pen)
            Dim container As GraphicsContainer = g.BeginContainer()
            g.TranslateTransform(SHADOW_DISPLACEMENT, SHADOW_DISPLACEMENT)
            Dim shadowPen As New Pen(Color.FromArgb(10, Color.DimGray), pen.Width)
            shadowPen.LineJoin = LineJoin.Round
            shadowPen.EndCap = LineCap.Round
            shadowPen.StartCap = LineCap.Round
            For i As Integer = 0 To 5
                DrawArrow(g, startPoint, endPoint, shadowPen)
                shadowPen.Width += 1
            Next
            shadowPen.Dispose()
            g.EndContainer(container)
        End Sub

        ''' <summary>
        ''' Builds the head as if the arrow pointed straight up with its tip at endPoint, then
        ''' rotates each point about the tip by GetAngle. The shaft stops 4 + width pixels short of
        ''' the tip, so a thick line does not poke through the point.
        ''' </summary>
        Public Shared Sub DrawArrow(ByVal g As Graphics, ByVal startPoint As Point, ByVal endPoint As Point, ByVal pen As Pen)
            Dim angle As Double = GetAngle(startPoint, endPoint)
            Dim headBrush As SolidBrush
            Dim linePen As Pen
            Dim headPath As New GraphicsPath()
            Dim p As PointF

            p = New PointF(endPoint.X - 5 - pen.Width, endPoint.Y + 5 + pen.Width)
            p = RotatePoint(p, angle, endPoint)
            headPath.AddLine(CType(endPoint, PointF), p)
            ' Adds a zero-length segment at the first base corner; with the next line and
            ' CloseAllFigures, the head becomes a closed triangle that FillPath fills.
            headPath.AddLine(headPath.GetLastPoint(), p)
            p = New PointF(endPoint.X + 5 + pen.Width, endPoint.Y + 5 + pen.Width)
            p = RotatePoint(p, angle, endPoint)
            headPath.AddLine(headPath.GetLastPoint(), p)
            headPath.CloseAllFigures()

            p = New PointF(endPoint.X, endPoint.Y + 4 + pen.Width)
            p = RotatePoint(p, angle, endPoint)

            linePen = New Pen(pen.Color, pen.Width)
            g.DrawLine(linePen, CType(startPoint, PointF), p)
            headBrush = New SolidBrush(pen.Color)
            g.FillPath(headBrush, headPath)
            headBrush.Dispose()
            linePen.Dispose()
        End Sub

        ''' <summary>
        ''' Rotation about origin. With Y pointing down, a positive angle turns clockwise on screen:
        ''' angle π/2 turns the offset (0, 10) into (−10, 0).
        ''' </summary>
        Public Shared Function RotatePoint(ByVal point As PointF, ByVal angle As Double, ByVal origin As PointF) As PointF
            If angle = 0 Then Return point

            Dim cosAngle As Double = Math.Cos(angle)
            Dim result As PointF
            Dim sinAngle As Double = Math.Sin(angle)

            point.X -= origin.X
            point.Y -= origin.Y
            result.X = CSng(point.X * cosAngle - point.Y * sinAngle)
            result.Y = CSng(point.Y * cosAngle + point.X * sinAngle)
            result.X += origin.X
            result.Y += origin.Y
            Return result
        End Function

        ''' <summary>
        ''' Direction of the line plus a quarter turn, so an arrow pointing straight up gets 0 and
        ''' one pointing right gets π/2.
        ''' </summary>
        Public Shared Function GetAngle(ByVal startPoint As PointF, ByVal endPoint As PointF) As Double
            endPoint.X -= startPoint.X
            endPoint.Y -= startPoint.Y
            Dim angle As Double = Math.Atan2(endPoint.Y, endPoint.X)
            angle += Math.PI / 2
            Return angle
        End Function

        ' control rectangle to image rectangle
        Public Shared Function ControlToImage(ByVal rect As Rectangle, ByVal zoom As Double, ByVal border As Integer) As Rectangle
            Dim bottom As Integer
            ' Edges are converted rather than the size, so width and height come out as whole
            ' image pixels between rounded edges: zoom 10, border 8, X 28 and Right 58 give X 2
            ' and Width 3. Negative sizes stay negative, and Math.Round rounds halves to even.
            Dim right As Integer = CInt(Math.Round((rect.Right - border) / zoom))
            bottom = CInt(Math.Round((rect.Bottom - border) / zoom))
            rect.X = CInt(Math.Round((rect.X - border) / zoom))
            rect.Y = CInt(Math.Round((rect.Y - border) / zoom))
            rect.Width = right - rect.X
            rect.Height = bottom - rect.Y
            Return rect
        End Function

        ' image rectangle to control rectangle
        Public Shared Function ImageToControl(ByVal rect As Rectangle, ByVal zoom As Double, ByVal border As Integer) As Rectangle
            ' Normalizing first gives a result with non-negative size even for a reversed input.
            rect = NormalizeRectangle(rect)
            Dim bottom As Integer
            Dim right As Integer = CInt(Math.Round(rect.Right * zoom + border))
            bottom = CInt(Math.Round(rect.Bottom * zoom + border))
            rect.X = CInt(Math.Round(rect.X * zoom + border))
            rect.Y = CInt(Math.Round(rect.Y * zoom + border))
            rect.Width = right - rect.X
            rect.Height = bottom - rect.Y
            Return rect
        End Function

        ' make width and height positive
        Public Shared Function NormalizeRectangle(ByVal rect As Rectangle) As Rectangle
            ' A reversed rectangle is flipped in place: (50, 50, −20, 10) becomes (30, 50, 20,
            ' 10).
            If rect.Width < 0 Then
                rect.X += rect.Width
                rect.Width *= -1
            End If
            If rect.Height < 0 Then
                rect.Y += rect.Height
                rect.Height *= -1
            End If
            Return rect
        End Function

        Public Shared Sub DrawGrip(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer)
            Dim p As Point = New Point(x, y)
            DrawGrip(g, p)
        End Sub

        ''' <summary>
        ''' Draws a 7-pixel square outline centred on p with its four corner pixels left open, over
        ''' a 5x5 white fill, so grips stand out on dark images.
        ''' </summary>
        Public Shared Sub DrawGrip(ByRef g As Graphics, ByVal p As Point)
            Dim x As Single = p.X - GRIP_SIZE
            Dim y As Single = p.Y - GRIP_SIZE
            Static gripPen As Pen = Pens.Black

            g.FillRectangle(Brushes.White, x + 1, y + 1, 5, 5)
            g.DrawLine(gripPen, x + 1, y, x + 6 - 1, y)
            g.DrawLine(gripPen, x + 1, y + 6, x + 6 - 1, y + 6)
            g.DrawLine(gripPen, x + 6, y + 1, x + 6, y + 6 - 1)
            g.DrawLine(gripPen, x, y + 1, x, y + 6 - 1)
        End Sub

        ' test if point can resize
        Public Shared Function NearHit(ByVal x As Integer, ByVal y As Integer, ByVal point As Point) As Boolean
            Dim gripPoint As Point = New Point(x, y)
            Return NearHit(gripPoint, point)
        End Function

        ''' <summary>
        ''' The hit square runs from 3 pixels before to 2 pixels after the grip point on each axis,
        ''' since Rectangle.Contains excludes the right and bottom edges.
        ''' </summary>
        Public Shared Function NearHit(ByVal gripPoint As Point, ByVal point As Point) As Boolean
            Dim x As Single = gripPoint.X - NEARHIT_DISTANCE
            Dim y As Single = gripPoint.Y - NEARHIT_DISTANCE
            Dim gripRect As Rectangle = New Rectangle(CInt(x), CInt(y), 6, 6)
            Return gripRect.Contains(point)
        End Function

        Public Shared Sub DrawSelectionRectangle(ByVal g As Graphics, ByVal rect As Rectangle, Optional ByVal outlineOnly As Boolean = False)
            rect = NormalizeRectangle(rect)
            ' Static locals in a shared method are shared by all controls, so one translucent blue
            ' brush and one pen serve every call.
            Static fillBrush As New SolidBrush(Color.FromArgb(20, 49, 106, 197))
            Static outlinePen As New Pen(Color.FromArgb(255, 49, 106, 197))

            If Not outlineOnly Then
                g.FillRectangle(fillBrush, rect)
            End If
            g.DrawRectangle(outlinePen, rect)
        End Sub

        Public Shared Sub DrawTextMarker(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer)
            ' The marker image is loaded once and kept for all calls; it is drawn 16 pixels left
            ' of and 8 pixels above the point, matching the box GetNearHit tests for MoveText.
            Static markerImage As Image = Class11.smethod_59()
            g.DrawImageUnscaled(markerImage, x - ADJ_HANDLE_SIZE, CInt(y - 8.0))
        End Sub
    End Class

#End Region

#Region "Undo"

    ''' <summary>
    ''' Keeps undo and redo history as two bounded stacks of PNG-encoded images. Push clears redo;
    ''' Undo and Redo move the current image onto the other stack and return a freshly decoded copy.
    ''' UndoStep disposes every image handed in, so callers must not use it afterwards.
    ''' </summary>
    Private NotInheritable Class UndoBuffer
        Private m_UndoStack As RingStack(Of UndoStep)
        Private m_RedoStack As RingStack(Of UndoStep)

        Public Sub New(ByVal steps As Integer)
            m_UndoStack = New RingStack(Of UndoStep)(steps)
            m_RedoStack = New RingStack(Of UndoStep)(steps)
        End Sub

        Public Sub Clear()
            m_UndoStack.Clear()
            m_RedoStack.Clear()
        End Sub

        ' save the image as a new undo step
        Public Sub Push(ByVal image As Image)
            ' A new edit leaves no redo path, so redo history is dropped before the step is
            ' stored.
            m_RedoStack.Clear()
            m_UndoStack.Push(New UndoStep(image))
        End Sub

        Public ReadOnly Property CanUndo() As Boolean
            Get
                Return m_UndoStack.Count > 0
            End Get
        End Property

        Public ReadOnly Property CanRedo() As Boolean
            Get
                Return m_RedoStack.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' Callers check CanUndo first: Pop throws on an empty stack, and by then the current image
        ''' has already been pushed and disposed.
        ''' </summary>
        Public Function Undo(ByVal currentImage As Image) As Image
            m_RedoStack.Push(New UndoStep(currentImage))
            Return m_UndoStack.Pop().GetImage()
        End Function

        Public Function Redo(ByVal currentImage As Image) As Image
            ' Pushes onto the undo stack directly rather than through Push, so the remaining redo
            ' steps survive.
            m_UndoStack.Push(New UndoStep(currentImage))
            Return m_RedoStack.Pop().GetImage()
        End Function

        ''' <summary>
        ''' One history entry, kept as PNG bytes rather than as a live image; the constructor
        ''' disposes the image it encodes.
        ''' </summary>
        Private NotInheritable Class UndoStep
            Private m_Data As Byte()

            Public Sub New(ByVal image As Image)
                Dim stream As New MemoryStream()
                image.Save(stream, ImageFormat.Png)
                m_Data = stream.ToArray()
                stream.Dispose()
                image.Dispose()
            End Sub

            Public Function GetImage() As Image
                Dim result As Bitmap
                Dim g As Graphics
                Dim loaded As Bitmap
                Dim stream As New MemoryStream(m_Data)
                ' Image.FromStream needs its stream for the image's lifetime, so the decoded
                ' bitmap is copied into a new Bitmap and both the decoded image and the stream are
                ' released; the caller owns the copy.
                loaded = DirectCast(Image.FromStream(stream), Bitmap)
                result = New Bitmap(loaded.Width, loaded.Height)
                g = Graphics.FromImage(result)
                g.DrawImageUnscaled(loaded, 0, 0)
                g.Dispose()
                loaded.Dispose()
                stream.Close()
                stream.Dispose()
                Return result
            End Function
        End Class

        ''' <summary>
        ''' Fixed-capacity stack on a circular array; when full, Push overwrites the oldest entry.
        ''' With capacity 3, pushing A, B, C and D leaves D, C and B, and Pop returns D.
        ''' </summary>
        Private Class RingStack(Of T)
            Private m_Items As Object()
            Private m_Count As Integer = 0
            Private m_Top As Integer = -1
            ''' <summary>
            ''' Used only by the parameterless constructor.
            ''' </summary>
            Private m_Capacity As Integer = 100

            Public Sub New()
                m_Items = New Object(m_Capacity - 1) {}
            End Sub

            Public Sub New(ByVal Capacity As Integer)
                ' A capacity below 1 throws, since the array needs at least one slot.
                If Capacity < 1 Then
                    Throw New Exception(Class15.smethod_26())
                End If
                m_Capacity = Capacity
                m_Items = New Object(m_Capacity - 1) {}
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    Return m_Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As T
                Get
                    ' Index 0 is the top and higher indices go back in time, wrapping from slot 0
                    ' to the end of the array.
                    If index >= m_Count Then
                        Throw New Exception(Class15.smethod_27())
                    End If
                    index = m_Top - index
                    If index < 0 Then
                        index += m_Capacity
                    End If
                    Return CType(m_Items(index), T)
                End Get
            End Property

            Public Sub Push(ByVal item As T)
                m_Top += 1
                If m_Top >= m_Capacity Then
                    m_Top -= m_Capacity
                End If
                If m_Count < m_Capacity Then
                    m_Count += 1
                End If
                ' A slot still holding an item is disposed first if the item is IDisposable.
                ' UndoStep does not implement IDisposable, so an overwritten undo step is simply
                ' dropped.
                If m_Items(m_Top) IsNot Nothing AndAlso TypeOf m_Items(m_Top) Is IDisposable Then
                    DirectCast(m_Items(m_Top), IDisposable).Dispose()
                End If
                m_Items(m_Top) = item
            End Sub

            Public Function Pop() As T
                If m_Count <= 0 Then
                    Throw New Exception(Class15.smethod_28())
                End If
                Dim item As T = CType(m_Items(m_Top), T)
                ' Clearing the slot stops the array from keeping the popped item alive.
                m_Items(m_Top) = Nothing
                m_Top -= 1
                If m_Top < 0 Then
                    m_Top += m_Capacity
                End If
                m_Count -= 1
                Return item
            End Function

            Public Sub Clear()
                ' Walks down from the top over Count items, disposing IDisposable ones and
                ' clearing their slots, then resets to empty.
                For i As Integer = 0 To m_Count - 1
                    If TypeOf m_Items(m_Top) Is IDisposable Then
                        DirectCast(m_Items(m_Top), IDisposable).Dispose()
                    End If
                    m_Items(m_Top) = Nothing
                    m_Top -= 1
                    If m_Top < 0 Then
                        m_Top = m_Capacity - 1
                    End If
                Next
                m_Top = -1
                m_Count = 0
            End Sub
        End Class
    End Class

#End Region

#Region "Types"

    ''' <summary>
    ''' Values 1 to 8 are canvas grips and 9 to 16 selection grips, in the same corner order;
    ''' OnPaint, SelectionRegion, UpdateCursor and AdjustResizeRectangle group them by these names.
    ''' </summary>
    Private Enum HitArea As Integer
        None = 0
        CanvasResizeTopLeft = 1
        CanvasResizeTop = 2
        CanvasResizeTopRight = 3
        CanvasResizeMiddleLeft = 4
        CanvasResizeMiddleRight = 5
        CanvasResizeBottomLeft = 6
        CanvasResizeBottom = 7
        CanvasResizeBottomRight = 8
        SelectionResizeTopLeft = 9
        SelectionResizeTop = 10
        SelectionResizeTopRight = 11
        SelectionResizeMiddleLeft = 12
        SelectionResizeMiddleRight = 13
        SelectionResizeBottomLeft = 14
        SelectionResizeBottom = 15
        SelectionResizeBottomRight = 16
        Selection = 17
        MoveText = 18
    End Enum

    Public Delegate Sub ImageChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ColorPickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ZoomChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ImageSizeChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Filled variants paint the inside with FillColor and then draw the pen outline on top; Arrow
    ''' uses only the pen.
    ''' </summary>
    Public Enum ShapeKind As Integer
        Rectangle = 0
        FilledRectangle = 1
        FilledRoundedRectangle = 2
        RoundedRectangle = 3
        Circle = 4
        FilledCircle = 5
        Arrow = 6
    End Enum

    ''' <summary>
    ''' Set through ToolMode. UpdateCursor maps each value to a cursor, and OnPaint previews some of
    ''' them; Select, EyeDrop, Fill and Zoom get no preview there.
    ''' </summary>
    Public Enum EditorTool As Integer
        [Select] = 0
        Draw = 1
        Line = 2
        EyeDrop = 3
        Fill = 4
        Shape = 5
        Text = 6
        [Erase] = 7
        Zoom = 8
        Pixelate = 9
    End Enum

#End Region

End Class
