''' <summary>
''' Full-screen, topmost form that lays a screenshot over the virtual screen and lets the user pick
''' either a rectangle or one or more windows, ending as a dialog with OK or Cancel. Passing a
''' WindowEnumerator selects window mode: mouse moves set a hover window, and clicks add entries to
''' SelectedWindows or, with Ctrl held, remove them. Without one, a left-button press and release
''' define SelectionRectangle in client coordinates. OnPaint redraws the screenshot, darkens
''' everything outside the current picks, draws outlines, and draws a help box that OnMouseMove
''' moves to another corner when the cursor covers it. Right click, Escape, lost focus and a
''' finishing mouse-up all go through FinishSelection, whose confirmed flag lets only the first call
''' count and makes later paints show the bare screenshot.
''' </summary>
Public Class frmSelectAWindow

    ''' <summary>
    ''' Drawn unscaled at the client origin on every paint and sampled by the magnifier.
    ''' </summary>
    Private screenshot As Image
    ''' <summary>
    ''' Set by FinishSelection and never cleared; once true, OnPaint draws only the screenshot and
    ''' FinishSelection returns at once.
    ''' </summary>
    Private confirmed As Boolean
    ''' <summary>
    ''' Nothing means rectangle mode; otherwise it supplies the window under a screen point.
    ''' </summary>
    Private screenWindows As WindowEnumerator
    ''' <summary>
    ''' Windows picked so far; created empty by the image-only constructor, cleared on cancel and
    ''' returned directly by SelectedWindows.
    ''' </summary>
    Private listWindows As List(Of WindowEnumerator.WindowEntry)
    ''' <summary>
    ''' Client coordinates; the press sets only its location and the release sets its size and
    ''' normalizes it.
    ''' </summary>
    Private selectionRect As Rectangle

    ''' <summary>
    ''' Outlined with hoverPen and left undimmed; Nothing while the mouse is over no window.
    ''' </summary>
    Private hoverWindow As WindowEnumerator.WindowEntry
    Private hoverPen As Pen
    Private windowPen As Pen
    Private background As Brush

    ''' <summary>
    ''' Top keeps the help box at the client origin and Bottom moves it to the bottom-right corner;
    ''' OnMouseMove switches between these two.
    ''' </summary>
    Private helpTextAnchor As AnchorStyles
    Private helpTextRectangle As Rectangle
    Private helpText As String
    Private helpTextBeforeCursor As String

    ''' <summary>
    ''' Area for the magnifier, coordinate label and crosshair; OnPaint skips it while both its
    ''' width and height are zero.
    ''' </summary>
    Private topVerticalGuideRect As Rectangle
    ''' <summary>
    ''' True puts the coordinate strip at the top of topVerticalGuideRect with the zoom below it;
    ''' False puts the strip at the bottom.
    ''' </summary>
    Private _isTopGuideRect As Boolean
    Private cursorPosition As Point

    ''' <summary>
    ''' Height of the coordinate strip, and also the diameter of the inner corner arcs in
    ''' DrawPartialRoundedRectangle.
    ''' </summary>
    Private Const DEFAULTCROSSWIDTH As Integer = 15
    ''' <summary>
    ''' Zoom factor: the magnifier's source area is its target size divided by this.
    ''' </summary>
    Private Const CONTRAST As Integer = 10
    ''' <summary>
    ''' Padding of the help box, used by both PrepareHelpText and OnPaint, so the two layouts must
    ''' agree.
    ''' </summary>
    Private Const TEXT_MARGIN As Integer = 10

    ''' <summary>
    ''' Win32 call that raises the given window to the top of the Z order.
    ''' </summary>
    Public Declare Function BringWindowToTop Lib "user32" (ByVal hWnd As IntPtr) As IntPtr

    ''' <summary>
    ''' Delegating to New(img) creates the screenshot field, list and pens first; the two help
    ''' strings must be loaded before PrepareHelpText, which measures them.
    ''' </summary>
    Public Sub New(ByVal img As Image, ByVal windows As WindowEnumerator)
        MyClass.New(img)
        screenWindows = windows
        Cursor = Cursors.Default
        ' windowPen and hoverPen must already exist at this point.
        windowPen.Width = 4
        hoverPen.Width = 4
        helpTextBeforeCursor = Values.HelpTextBeforeCursor()
        helpText = Values.HelpText()

        PrepareHelpText()
    End Sub

    Public ReadOnly Property SelectedWindows() As List(Of WindowEnumerator.WindowEntry)
        Get
            Return listWindows
        End Get
    End Property

    Public ReadOnly Property SelectionRectangle() As Rectangle
        Get
            Return selectionRect
        End Get
    End Property

    ''' <summary>
    ''' Paints in layers: screenshot, then the rectangle-mode or window-mode overlay, then the help
    ''' box. After confirmation only the first layer is drawn, so the Refresh in FinishSelection
    ''' wipes every overlay.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim screenRect As New Rectangle(0, 0, screenshot.Width, screenshot.Height)
        e.Graphics.DrawImageUnscaledAndClipped(screenshot, screenRect)
        If confirmed Then
            Return
        End If

        If screenWindows Is Nothing Then
            ' A region with the selection cut out lets the translucent fill darken only the
            ' surroundings.
            If selectionRect.Width <> 0 AndAlso selectionRect.Height <> 0 Then
                Dim screenRegion As New Region(screenRect) 'blocks whole screen, excludes the selectionrect later on
                screenRegion.Exclude(NormalizeRectangle(selectionRect))
                e.Graphics.FillRegion(background, screenRegion)
                screenRegion.Dispose()
                e.Graphics.DrawRectangle(windowPen, NormalizeRectangle(selectionRect))
            End If

            ' Uses Or, so a guide rect with either dimension nonzero is drawn.
            If topVerticalGuideRect.Width <> 0 Or topVerticalGuideRect.Height <> 0 Then
                Dim lowerGuideRect, textRect As Rectangle
                ' Splits the guide rect into a 15 px label strip and a zoom area, with the strip
                ' placed on top or at the bottom according to _isTopGuideRect.
                If _isTopGuideRect Then
                    lowerGuideRect = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Y + DEFAULTCROSSWIDTH, topVerticalGuideRect.Width, topVerticalGuideRect.Height - DEFAULTCROSSWIDTH)
                    textRect = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Y, topVerticalGuideRect.Width, DEFAULTCROSSWIDTH)
                Else
                    lowerGuideRect = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Y, topVerticalGuideRect.Width, topVerticalGuideRect.Height - DEFAULTCROSSWIDTH)
                    textRect = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Bottom - DEFAULTCROSSWIDTH, topVerticalGuideRect.Width, DEFAULTCROSSWIDTH)
                End If
                ' Insets the zoom area by 5 px on the left and top and by 4 px on the right and
                ' bottom.
                lowerGuideRect.X += 5
                lowerGuideRect.Y += 5
                lowerGuideRect.Width -= 9
                lowerGuideRect.Height -= 9
                ' The source is the zoom area divided by CONTRAST and centred on cursorPosition,
                ' giving a 10x enlargement; for example, a 141 x 141 zoom area reads a 14.1 x 14.1
                ' pixel patch starting 7.05 px left of and above the cursor.
                Dim sourceRectZoom As New RectangleF(CSng(cursorPosition.X - (lowerGuideRect.Width / 2 / CONTRAST)), CSng(cursorPosition.Y - (lowerGuideRect.Height / 2 / CONTRAST)), lowerGuideRect.Width / CONTRAST, lowerGuideRect.Height / CONTRAST)

                ' The container confines the nearest-neighbour, no-smoothing, half-pixel-offset
                ' settings to the zoomed image, which keeps each source pixel a sharp block.
                Dim state As System.Drawing.Drawing2D.GraphicsContainer = e.Graphics.BeginContainer
                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None
                e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
                e.Graphics.DrawImage(screenshot, lowerGuideRect, sourceRectZoom, GraphicsUnit.Pixel)
                e.Graphics.EndContainer(state)
                ' Narrows the label to the middle half of its strip; for example, a 160 px strip
                ' starting at 0 gives a label from 40 to 120.
                textRect.X += textRect.Width * 1 / 4
                textRect.Width = CType(textRect.Width * 1 / 2, Integer)

                ' The background and border reach 1 px above and below the strip.
                e.Graphics.FillRectangle(Brushes.AliceBlue, textRect.X, textRect.Y - 1, textRect.Width, textRect.Height + 2)
                e.Graphics.DrawRectangle(Pens.DarkBlue, textRect.X, textRect.Y - 1, textRect.Width, textRect.Height + 2)
                Dim converter As New PointConverter
                TextRenderer.DrawText(e.Graphics, converter.ConvertToString(cursorPosition), Font, textRect, Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)

                ' drawingSpace is the guide rect minus the label strip, matching the zoom area
                ' before its inset, so the crosshair and frame surround the zoomed image.
                Dim drawingSpace As Rectangle
                If _isTopGuideRect Then
                    drawingSpace = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Y + DEFAULTCROSSWIDTH, topVerticalGuideRect.Width, topVerticalGuideRect.Height - DEFAULTCROSSWIDTH)
                Else
                    drawingSpace = New Rectangle(topVerticalGuideRect.X, topVerticalGuideRect.Y, topVerticalGuideRect.Width, topVerticalGuideRect.Height - DEFAULTCROSSWIDTH)
                End If

                'Line vertical
                e.Graphics.DrawLine(Pens.Black, drawingSpace.X + drawingSpace.Width \ 2, drawingSpace.Y + 4, drawingSpace.X + drawingSpace.Width \ 2, drawingSpace.Bottom - 4)
                'Line horizontal
                e.Graphics.DrawLine(Pens.Black, drawingSpace.X + 4, drawingSpace.Y + drawingSpace.Height \ 2, drawingSpace.Right - 4, drawingSpace.Y + drawingSpace.Height \ 2)
                ' fillInner False keeps the zoomed image visible inside the frame.
                DrawPartialRoundedRectangle(e.Graphics, drawingSpace, False)
            End If
        Else
            'determine the rects that have to be highlighted right now
            Dim screenRegion As New Region(screenRect)
            ' The form sits at the virtual screen origin, so each window's screen rectangle is
            ' converted to client coordinates before being cut out of the dim region.
            For Each window As WindowEnumerator.WindowEntry In listWindows
                Dim rectClient As Rectangle = MyBase.RectangleToClient(window.GetScreenRectangle())
                screenRegion.Exclude(rectClient)
            Next

            If hoverWindow IsNot Nothing Then
                Dim rectClient As Rectangle = MyBase.RectangleToClient(hoverWindow.GetScreenRectangle())
                screenRegion.Exclude(rectClient)
            End If

            e.Graphics.FillRegion(background, screenRegion)
            screenRegion.Dispose()

            ' Inflating by 2 px with a 4 px centred pen puts the outline's inner edge on the
            ' window border, leaving the window content uncovered.
            For Each window As WindowEnumerator.WindowEntry In listWindows
                Dim rectClient As Rectangle = MyBase.RectangleToClient(window.GetScreenRectangle())
                rectClient.Inflate(2, 2)
                e.Graphics.DrawRectangle(windowPen, rectClient)
            Next

            ' The hover outline is drawn last, so its green shows over the red outline of a window
            ' that is already picked.
            If Not (hoverWindow Is Nothing) Then
                Dim rectClient As Rectangle = MyBase.RectangleToClient(hoverWindow.GetScreenRectangle())
                rectClient.Inflate(2, 2)
                e.Graphics.DrawRectangle(hoverPen, rectClient)
            End If
        End If

        If Not String.IsNullOrEmpty(helpTextBeforeCursor) Then
            Dim helpRect As Rectangle = helpTextRectangle
            ' Bottom puts the box in the bottom-right corner, Left in the bottom-left and Right in
            ' the top-right; Top keeps the (0,0) location set by PrepareHelpText.
            Select Case helpTextAnchor
                Case AnchorStyles.Bottom
                    helpRect.Location = New Point(Me.Width - helpTextRectangle.Width, Me.Height - helpTextRectangle.Height)
                Case AnchorStyles.Left
                    helpRect.Location = New Point(0, Me.Height - helpTextRectangle.Height)
                Case AnchorStyles.Right
                    helpRect.Location = New Point(Me.Width - helpTextRectangle.Width, 0)
                Case AnchorStyles.Top
            End Select
            DrawPartialRoundedRectangle(e.Graphics, helpRect, True)

            ' These are the same fonts PrepareHelpText measured with; they are created on every
            ' paint and disposed at the end.
            Dim bigBold As Font = New Font(Me.Font.Name, 12, FontStyle.Bold)
            Dim smallReg As Font = New Font(Me.Font.Name, 12, FontStyle.Regular)
            ' These offsets mirror PrepareHelpText: 18 px above the bold line, then a 2 px gap
            ' plus the bold line's height before the regular line.
            helpRect.Width = helpRect.Width - 24
            helpRect.X = helpRect.X + TEXT_MARGIN * 2
            helpRect.Y = helpRect.Y + 18
            helpRect.Height = helpRect.Height - TEXT_MARGIN * 2
            e.Graphics.DrawString(helpText, bigBold, Brushes.Black, helpRect)

            Dim rowGap As Integer = 2 + bigBold.Height

            helpRect.Y = helpRect.Y + rowGap
            helpRect.Height = helpRect.Height - rowGap
            e.Graphics.DrawString(helpTextBeforeCursor, smallReg, Brushes.Black, helpRect)

            bigBold.Dispose()
            smallReg.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Shows the screenshot over the whole virtual screen. Without a WindowEnumerator the form
    ''' selects a rectangle.
    ''' </summary>
    Public Sub New(ByVal img As Image)
        InitializeComponent()
        screenshot = img
        listWindows = New List(Of WindowEnumerator.WindowEntry)
        windowPen = New Pen(Color.Red)
        hoverPen = New Pen(Color.LimeGreen)
        ' Translucent black darkens what is not picked.
        background = New SolidBrush(Color.FromArgb(100, Color.Black))
        ' At the virtual screen's corner, so that the screenshot lines up with the screen.
        Bounds = New Rectangle(SystemInformation.VirtualScreen.Location, img.Size)
        TopMost = True
        Cursor = Cursors.Cross
        ' Double-buffered user painting keeps the full repaint on every mouse move from
        ' flickering.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ' The user32 call is made only on NT platforms.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            BringWindowToTop(Handle)
        End If
    End Sub

    ''' <summary>
    ''' Sizes the help box to its two texts with the fonts and margins OnPaint uses, and docks it
    ''' at the top left.
    ''' </summary>
    Private Sub PrepareHelpText()
        Dim bigBold As Font = New Font(Me.Font.Name, 12, FontStyle.Bold)
        Dim smallReg As Font = New Font(Me.Font.Name, 12, FontStyle.Regular)
        Dim helpSize As Size = TextRenderer.MeasureText(helpText, bigBold)
        Dim beforeCursorSize As Size = TextRenderer.MeasureText(helpTextBeforeCursor, smallReg)
        ' Width is the wider text plus 34 px (two margins plus 14). Height stacks 18 px, the bold
        ' line, 2 px, the regular line and 12 px. For example, texts measuring 300 and 250 px wide
        ' give a 334 px box.
        helpTextRectangle = New Rectangle(0, 0, Math.Max(helpSize.Width, beforeCursorSize.Width) + TEXT_MARGIN * 2 + 14, 18 + bigBold.Height + 2 + beforeCursorSize.Height + TEXT_MARGIN + 2)
        helpTextAnchor = AnchorStyles.Top
        bigBold.Dispose()
        smallReg.Dispose()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal mea As MouseEventArgs)
        If screenWindows IsNot Nothing Then
            ' The window under the mouse gets the hover outline.
            hoverWindow = screenWindows.FindBestRectInList(PointToScreen(mea.Location))
        End If

        ' The help box moves to the opposite corner when the mouse comes over it.
        Dim helpRect As Rectangle = helpTextRectangle
        ' Only Bottom needs relocating for the hit test, because Top's rectangle is already at the
        ' origin.
        If helpTextAnchor = AnchorStyles.Bottom Then helpRect.Location = New Point(Me.Width - helpRect.Width, Me.Height - helpRect.Height)
        If helpRect.Contains(mea.Location) Then
            If helpTextAnchor = AnchorStyles.Bottom Then
                helpTextAnchor = AnchorStyles.Top
            Else
                helpTextAnchor = AnchorStyles.Bottom
            End If
        End If

        ' Repaints on every move so the hover outline and the help box follow the mouse.
        Invalidate()
        MyBase.OnMouseMove(mea)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal mea As MouseEventArgs)
        ' Right click cancels in either mode and clears both the list and the rectangle, so
        ' neither property reports a pick.
        If mea.Button = MouseButtons.Right Then
            listWindows.Clear()
            selectionRect = Rectangle.Empty
            FinishSelection(False)
        Else
            If screenWindows Is Nothing Then
                ' Only the anchor corner is stored here; the size comes on mouse-up.
                selectionRect.Location = mea.Location
            End If
            MyBase.OnMouseDown(mea)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mea As MouseEventArgs)
        If screenWindows IsNot Nothing Then
            ' FindBestRectInList takes screen coordinates.
            Dim window As WindowEnumerator.WindowEntry = screenWindows.FindBestRectInList(PointToScreen(mea.Location))
            If window IsNot Nothing Then
                ' A picked window is removed only when Ctrl is held; without Ctrl it stays in the
                ' list and the click just finishes.
                If listWindows.Contains(window) Then
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        listWindows.Remove(window)
                    End If
                Else
                    listWindows.Add(window)
                End If
            End If

            ' With Ctrl the form stays open for more picks, and a plain click ends it with OK only
            ' if at least one window is picked. For example, Ctrl-click A, then click B: the list
            ' is A, B and the result is OK.
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                If listWindows.Count = 0 Then
                    FinishSelection(False)
                Else
                    FinishSelection(True)
                End If
            End If
        Else
            ' Example: press at (300, 200) and release at (100, 250) give width -200 and height
            ' 50, which normalize to X 100, Y 200, 200 x 50.
            selectionRect.Width = mea.X - selectionRect.X
            selectionRect.Height = mea.Y - selectionRect.Y
            selectionRect = NormalizeRectangle(selectionRect)
            ' A click without a drag leaves a zero size and cancels.
            If selectionRect.Width > 0 AndAlso selectionRect.Height > 0 Then
                FinishSelection(True)
            Else
                FinishSelection(False)
            End If
        End If

        MyBase.OnMouseUp(mea)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' A loss of focus after the form has already finished is ignored by the confirmed guard.
        FinishSelection(False)
    End Sub

    ''' <summary>
    ''' Runs at most once. Refresh comes before Close, so the overlays are cleared from the screen
    ''' before the form closes with the chosen DialogResult.
    ''' </summary>
    Private Sub FinishSelection(ByVal accepted As Boolean)
        If confirmed Then
            Return
        End If

        confirmed = True
        MyBase.Refresh()
        If accepted Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        MyBase.Close()
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal kevent As KeyEventArgs)
        ' Escape cancels and clears the picks the same way as a right click.
        If kevent.KeyCode = Keys.Escape Then
            listWindows.Clear()
            selectionRect = Rectangle.Empty
            FinishSelection(False)
        Else
            MyBase.OnKeyUp(kevent)
        End If
    End Sub

    ''' <summary>
    ''' Turns a negative width or height into the positive rectangle covering the same area;
    ''' rectangles with non-negative size come back unchanged.
    ''' </summary>
    Public Shared Function NormalizeRectangle(ByVal rect As Rectangle) As Rectangle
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

    ''' <summary>
    ''' Draws a frame from two rounded outlines: the outer one inset 2 px with 25 px corner arcs,
    ''' the inner one inset a further 8 px with 15 px arcs. The band between them gets a diagonal
    ''' gradient and both edges get 4 px outlines. SmoothingMode on g remains AntiAlias after this
    ''' returns.
    ''' </summary>
    Public Shared Sub DrawPartialRoundedRectangle(ByVal g As Graphics, ByVal rect As Rectangle, ByVal fillInner As Boolean)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim brush As Brush = New SolidBrush(Color.FromArgb(240, 248, 255))
        Dim pen As Pen = New Pen(Color.FromArgb(98, 98, 128), 4)
        Dim frameBrush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(110, 110, 139), Color.FromArgb(126, 126, 155), System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        rect.Inflate(-2, -2)
        Dim outerPath As New Drawing2D.GraphicsPath
        ' AddArc joins consecutive arcs with straight segments, so the four corner arcs added
        ' clockwise form the rounded outline.
        outerPath.AddArc(rect.Left, rect.Bottom - 25, 25, 25, 90.0F, 90.0F)
        outerPath.AddArc(rect.Left, rect.Top, 25, 25, 180.0F, 90.0F)
        outerPath.AddArc(rect.Right - 25, rect.Top, 25, 25, 270.0F, 90.0F)
        outerPath.AddArc(rect.Right - 25, rect.Bottom - 25, 25, 25, 0, 90.0F)
        outerPath.CloseFigure()
        rect.Inflate(-8, -8)
        Dim innerPath As New Drawing2D.GraphicsPath
        innerPath.AddArc(rect.Left, rect.Bottom - DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, 90.0F, 90.0F)
        innerPath.AddArc(rect.Left, rect.Top, DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, 180.0F, 90.0F)
        innerPath.AddArc(rect.Right - DEFAULTCROSSWIDTH, rect.Top, DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, 270.0F, 90.0F)
        innerPath.AddArc(rect.Right - DEFAULTCROSSWIDTH, rect.Bottom - DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, DEFAULTCROSSWIDTH, 0, 90)
        innerPath.CloseFigure()

        ' Outer minus inner is the band the gradient fills; the interior is filled only when
        ' fillInner is True.
        Dim frameRegion As Region = New Region(outerPath)
        frameRegion.Exclude(innerPath)

        ' Drawing order: interior fill, then the band, then both outlines on top.
        If fillInner Then g.FillPath(brush, innerPath)
        g.FillRegion(frameBrush, frameRegion)
        g.DrawPath(pen, outerPath)
        g.DrawPath(pen, innerPath)

        brush.Dispose()
        pen.Dispose()
        frameBrush.Dispose()
        frameRegion.Dispose()
        innerPath.Dispose()
        outerPath.Dispose()
    End Sub
End Class
