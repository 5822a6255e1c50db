#Region " Imports "
Imports System.Drawing
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

#End Region

#Region " RegionSelectForm Class "
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class RegionSelectForm
    Inherits System.Windows.Forms.Form

#Region " BringWindowToTop API "
    'This API is being used to get the requested window as the top most window within the
    'GUI thread that owns it.In other words, the window is brought to the foreground, while
    'other windows are temporarily dropped to a lower point than it. It is easy to use
    'this API to bring a supposedly running window to the foreground, instead of
    'enumerating through the subwindows and end up going a mess by bringing an already
    'foreground minimized window to the top of the screen. It has some restrictions
    'too, which it goes by, but mostly we use it on our own windows, specifically
    'on forms as here.
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function BringWindowToTop(ByVal hWnd As IntPtr) As IntPtr
    End Function
#End Region


    Private resources As System.ComponentModel.IContainer   ' Required by the Windows Form Designer.
    Private screenPict As Image      'Stores the screen capture
    Private windowSorter As WindowEnumerator
    Private rectList As List(Of WindowEnumerator.WindowEntry)
    ''' <summary>
    ''' Mouse down sets only Location. Width and height are filled in on mouse up and can be
    ''' negative until GetNormRect runs.
    ''' </summary>
    Private selectionRect As Rectangle            'Stores the rectangle selected with the mouse
    Private handleRect As WindowEnumerator.WindowEntry 'Stores the window under the mouse
    ''' <summary>
    ''' When True, OnPaint draws only the screenshot with no dimming, frames or tooltip.
    ''' </summary>
    Private selectionFinished As Boolean             'Determines if the selection part should be skipped when painting
    Private myPen As Pen      'Pen for the selected rectangles
    Private hoverPen As Pen   'Pen for the window under the mouse
    Private myBrush As Brush     'Brush for the area outside the selection
    Private toolTipAnchor As AnchorStyles  'Stores the current dock location which has the least interference
    Private captureBox As Rectangle 'Contains the rectangle of the tooltip at the
    'current dock location.
    Private toolTipText As String     'toolTipText to be drawn on the tooltip
    Private toolTipTitle As String    'title to be drawn on the tooltip

    Private magRect As Rectangle  'Stores loc and dim of magnifier window
    ''' <summary>
    ''' Puts the magnifier caption at the top when True and at the bottom when False.
    ''' </summary>
    Private captionOnTop As Boolean
    Private magnifiedPoint As Point        'Stores the point shown in the magnifier

    ''' <param name="capturedImage">Image that has to be captured</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal capturedImage As Image, ByVal winSorter As WindowEnumerator)
        ' The other constructor has to create myPen and hoverPen, because their widths are set
        ' right below.
        Me.New(capturedImage)

        ' A non-null sorter switches the form to window selection mode. Nothing means rectangle
        ' selection mode.
        Me.windowSorter = winSorter

        Cursor = Cursors.Default
        Me.myPen.Width = 4
        Me.hoverPen.Width = 4

        'Loads the string in the memory from the resources
        toolTipText = ResourceStrings.GetStringResource04()

        ' Loads the string in the memory from the resources
        toolTipTitle = ResourceStrings.GetStringResource05()

        'Setup all the settings for the toolTipText.
        InitializeToolTips()

    End Sub

    ''' <summary>
    ''' Shows the captured image over the whole virtual screen, in rectangle selection mode.
    ''' </summary>
    ''' <param name="capturedImage">Image that has to be captured</param>
    Public Sub New(ByVal capturedImage As Image)
        MyBase.New()
        Me.screenPict = capturedImage
        Me.rectList = New List(Of WindowEnumerator.WindowEntry)
        Me.myPen = New Pen(Color.Red)
        Me.hoverPen = New Pen(Color.LimeGreen)
        ' Translucent black darkens the screen outside the selection.
        Me.myBrush = New SolidBrush(Color.FromArgb(100, Color.Black))

        ' Borderless and at the virtual screen's corner, so that the image lines up with the
        ' screen one to one.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.Bounds = New Rectangle(SystemInformation.VirtualScreen.Location, capturedImage.Size)
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Cursor = Cursors.Cross
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)

        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            BringWindowToTop(Me.Handle)
        End If
    End Sub

    ''' <summary>
    ''' The rectangle dragged in rectangle selection mode, in client coordinates, which are the
    ''' captured image's. Read it when the dialog result is OK.
    ''' </summary>
    Public ReadOnly Property SelectionRectangle() As Rectangle
        Get
            Return Me.selectionRect
        End Get
    End Property

    ''' <summary>
    ''' Sizes the tooltip box to its title and text with the fonts and margins OnPaint uses, and
    ''' docks it at the top left.
    ''' </summary>
    Private Sub InitializeToolTips()
        Dim fntTitle As New Font(Me.Font.Name, 12, FontStyle.Bold)
        Dim fnt As New Font(Me.Font.Name, 12, FontStyle.Regular)
        Dim titleSize As Size = TextRenderer.MeasureText(toolTipTitle, fntTitle)
        Dim textSize As Size = TextRenderer.MeasureText(toolTipText, fnt)
        ' 20 pixels on the left and 18 on top as OnPaint leaves them; the frame takes 10 on the
        ' right and at the bottom.
        Me.captureBox = New Rectangle(0, 0, Math.Max(titleSize.Width, textSize.Width) + 34, 18 + fntTitle.Height + 2 + textSize.Height + 12)
        Me.toolTipAnchor = AnchorStyles.Top
        fntTitle.Dispose()
        fnt.Dispose()
    End Sub

    ''' <summary>
    ''' For example, (50,40,-30,-20) becomes (20,20,30,20).
    ''' </summary>
    Private Shared Function GetNormRect(ByVal rect As Rectangle) As Rectangle
        Return Rectangle.FromLTRB(Math.Min(rect.Left, rect.Right), Math.Min(rect.Top, rect.Bottom), Math.Max(rect.Left, rect.Right), Math.Max(rect.Top, rect.Bottom))
    End Function

    ''' <summary>
    ''' Ends the selection with OK when accepted and Cancel otherwise. Only the first call counts,
    ''' so OnLostFocus firing during Close does not overwrite the result.
    ''' </summary>
    Private Sub UpdateSelection(ByVal accepted As Boolean)
        If Me.selectionFinished Then Return

        ' Set before Refresh, so the last paint shows only the screenshot.
        Me.selectionFinished = True
        Me.Refresh()
        If accepted Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the rounded frame band of the tooltip and the magnifier, as the window picker does.
    ''' </summary>
    Private Sub DrawOptionsToolBar(ByVal gr As Graphics, ByVal rect As Rectangle, ByVal fillInner As Boolean)
        frmSelectAWindow.DrawPartialRoundedRectangle(gr, rect, fillInner)
    End Sub

#Region " Paint Handler - Draws Toolstrip and ToolTip "
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim rc As Rectangle, gr As Graphics = e.Graphics

        ' Paint the picture
        rc = New Rectangle(0, 0, screenPict.Width, screenPict.Height)

        ' Drawn unscaled so that screenshot pixels line up one to one with client coordinates,
        ' which the selection math depends on.
        gr.DrawImageUnscaledAndClipped(screenPict, rc)

        'If the flag is set, then don't paint the selection part
        If Me.selectionFinished Then Exit Sub

        ' Calculate and fill the darker area outside the selection
        If Me.windowSorter Is Nothing Then
            'We are in the rectangle selection mode
            If (Me.selectionRect.Width <> 0) AndAlso (Me.selectionRect.Height <> 0) Then

                ' The whole screen minus the selection. Only this part gets the dimming brush.
                Dim boundRect As Region = _
                 New Region(rc)
                ' Normalized because selectionRect can hold a negative width or height.
                boundRect.Exclude(GetNormRect(Me.selectionRect))
                gr.FillRegion(Me.myBrush, boundRect)
                boundRect.Dispose()

                'Draw only the bounding rectangle
                gr.DrawRectangle(Me.myPen, GetNormRect(Me.selectionRect))
            End If

            'Draw the magnifier when it has a size
            If (Me.magRect.Width <> 0 Or Me.magRect.Height <> 0) Then
                ' The magnifier is split into a 15-pixel caption strip and the zoomed image area.
                Dim frame As Rectangle
                Dim titleRect As Rectangle

                If Me.captionOnTop Then
                    'The caption is at the top of the magnifier
                    frame = _
                     New Rectangle(Me.magRect.X, _
                                   Me.magRect.Y + 15, _
                                   Me.magRect.Width, _
                                   Me.magRect.Height - 15)

                    'Get the title bar into the rectangle
                    titleRect = New Rectangle(Me.magRect.X, _
                                Me.magRect.Y, _
                                Me.magRect.Width, _
                                15)
                Else
                    'The caption is at the bottom of the magnifier
                    frame = _
                     New Rectangle(Me.magRect.X, _
                                   Me.magRect.Y, _
                                   Me.magRect.Width, _
                                   Me.magRect.Height - 15)

                    'Get the title bar into the rectangle
                    titleRect = New Rectangle(Me.magRect.X, _
                                Me.magRect.Bottom - 15, _
                                Me.magRect.Width, _
                                15)
                End If

                'Shrink the rectangle
                frame.X = frame.X + 5
                ' Inset by 5 on the left and top and by 9 overall, which leaves a 4-pixel margin
                ' on the right and bottom. A 150-wide area becomes 141 wide, starting 5 pixels in.
                frame.Y = frame.Y + 5
                frame.Width = frame.Width - 9
                frame.Height = frame.Height - 9

                'This is used for magnifiying the selected part. Contains the
                'source rectangle for the magnifier
                Dim rectSrc As New RectangleF(CSng(magnifiedPoint.X - ((frame.Width / 2.0) / 10)), CSng(magnifiedPoint.Y - ((frame.Height / 2.0) / 10)), CSng(frame.Width / 10.0), CSng(frame.Height / 10.0))

                ' The container restores the interpolation, smoothing and offset modes after the
                ' zoomed image is drawn, so the rest of the paint keeps its normal settings.
                Dim gstate As System.Drawing.Drawing2D.GraphicsContainer = gr.BeginContainer
                'Start image drawing
                gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor
                gr.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
                ' NearestNeighbor keeps each source pixel as a sharp block. Half offset keeps
                ' those blocks from shifting by half a pixel.
                gr.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.Half

                ' The source is a tenth of the frame size and centered on magnifiedPoint, which gives a 10x
                ' zoom. A 141x126 frame shows a 14.1x12.6 pixel patch.
                gr.DrawImage(Me.screenPict, _
                 frame, _
                 rectSrc, _
                 GraphicsUnit.Pixel)

                'End image drawing
                gr.EndContainer(gstate)

                'Shrink by 25% in both directions => make it 50% of original
                titleRect.X = CInt(titleRect.X + (titleRect.Width * 0.25))
                ' A caption 200 wide becomes 100 wide, starting 50 in.
                titleRect.Width = CInt(titleRect.Width * 0.5)

                'Draw a solid rectangle - where the message has to go
                gr.FillRectangle(Brushes.AliceBlue, titleRect.X, titleRect.Y - 1, titleRect.Width, titleRect.Height + 2)
                ' One pixel above and two taller than the caption, so the box overlaps the frame
                ' edge.
                gr.DrawRectangle(Pens.DarkBlue, titleRect.X, titleRect.Y - 1, titleRect.Width, titleRect.Height + 2)

                ' Shows magnifiedPoint as text, formatted for the current culture.
                Dim converter As New PointConverter()
                TextRenderer.DrawText(gr, converter.ConvertToString(Me.magnifiedPoint), Me.Font, titleRect, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

                'finally after everything is in place draw the center lines
                If Me.captionOnTop Then
                    ' Rebuilt because the frame was shrunk above. The crosshair is measured on the
                    ' full image area.
                    frame = _
                     New Rectangle(Me.magRect.X, _
                                   Me.magRect.Y + 15, _
                                   Me.magRect.Width, _
                                   Me.magRect.Height - 15)
                Else
                    frame = _
                                New Rectangle(Me.magRect.X, _
                                 Me.magRect.Y, _
                                 Me.magRect.Width, _
                                 Me.magRect.Height - 15)
                End If

                ' Integer division gives the center. Both lines stop 4 pixels short of the frame
                ' edges.
                gr.DrawLine(Pens.Black, frame.X + (frame.Width \ 2), frame.Y + 4, frame.X + (frame.Width \ 2), frame.Bottom - 4)
                gr.DrawLine(Pens.Black, frame.X + 4, frame.Y + (frame.Height \ 2), frame.Right - 4, frame.Y + (frame.Height \ 2))

                'Draw mini toolbar
                DrawOptionsToolBar(gr, frame, False)
            End If
        Else
            'We are in the window selection mode
            Dim rgRest As New Region(rc) 'Region that is resticted to rect
            ' Window selection mode. Selected windows and the window under the mouse stay
            ' undimmed.
            Dim selectBounds As Rectangle

            ' Each selected window is cut out of the dimmed region. Overlapping windows are simply
            ' excluded more than once.
            For Each item In Me.rectList
                'Get the screen rectangle and then convert it to Client using
                ' RectangleToClient
                selectBounds = Me.RectangleToClient(item.GetScreenRectangle())

                'Remove everything at this location inside the client from the
                'region -- so that it does not get drawn later
                rgRest.Exclude(selectBounds)
            Next

            ' The window under the mouse is excluded even when it is not selected.
            If (Me.handleRect IsNot Nothing) Then
                'Exclude the mouse window too
                selectBounds = Me.RectangleToClient(Me.handleRect.GetScreenRectangle())
                rgRest.Exclude(selectBounds)
            End If

            'Now draw the rest of the screen with translucent color
            gr.FillRegion(Me.myBrush, rgRest)

            'Get rid of this region
            rgRest.Dispose()

            'Now draw the frames for the selected windows
            For Each item In Me.rectList
                'Get the screen area and convert from Screen to Client coordinates
                selectBounds = Me.RectangleToClient(item.GetScreenRectangle())

                'Inflate the bounding rectangle to make the lines more visible
                selectBounds.Inflate(2, 2)
                ' With a 4-pixel pen centered on the line, inflating by 2 puts the whole frame
                ' outside the window, so no window content is covered.
                gr.DrawRectangle(Me.myPen, selectBounds)
            Next

            If (Me.handleRect IsNot Nothing) Then
                'Draw for the mouse handle
                selectBounds = Me.RectangleToClient(Me.handleRect.GetScreenRectangle())
                selectBounds.Inflate(2, 2)
                ' Drawn after the selected frames, so the hover frame stays on top where they
                ' overlap.
                gr.DrawRectangle(Me.hoverPen, selectBounds)

            End If
        End If

        'Draw the toolTipText border(and fill it with white)(and write some info in it)

        ' Draw only when the string has some text
        If Not String.IsNullOrEmpty(toolTipText) Then

            'Since toolTipAnchor has been accounted for, draw it correctly by calculating elsewhere from
            'TopLeft co-ordinates of the screen
            Dim toolTipRect As Rectangle = captureBox
            ' Top keeps the stored location, Right moves to the top-right corner, Bottom to the
            ' bottom-right and Left to the bottom-left.
            Select Case (toolTipAnchor)
                Case AnchorStyles.Top
                    Exit Select
                Case AnchorStyles.Right
                    toolTipRect.Location = New Point(Me.Width - captureBox.Width, 0)
                    Exit Select
                Case AnchorStyles.Bottom
                    toolTipRect.Location = New Point(Me.Width - captureBox.Width, Me.Height - captureBox.Height)
                    Exit Select
                Case AnchorStyles.Left
                    toolTipRect.Location = New Point(0, Me.Height - captureBox.Height)
                    Exit Select
            End Select

            'Draw Toolbar tooltip border
            DrawOptionsToolBar(gr, toolTipRect, True)

            ' Created on every paint and disposed at the end of this block.
            Dim fntTitle As New Font(Me.Font.Name, 12, FontStyle.Bold)
            Dim fnt As New Font(Me.Font.Name, 12, FontStyle.Regular)
            ' Text area inside the border, with a 20-pixel left margin, 4 on the right, 18 on top
            ' and 2 at the bottom.
            toolTipRect.Width = toolTipRect.Width - 24
            toolTipRect.X = toolTipRect.X + 20
            toolTipRect.Y = toolTipRect.Y + 18
            toolTipRect.Height = toolTipRect.Height - 20

            gr.DrawString(toolTipTitle, fntTitle, Brushes.Black, toolTipRect)
            ' The body starts 2 pixels below one title line, so a title that wraps runs into the
            ' body text.
            Dim vSpace As Integer = 2 + fntTitle.Height
            toolTipRect.Y = toolTipRect.Y + vSpace
            toolTipRect.Height = toolTipRect.Height - vSpace
            gr.DrawString(toolTipText, fnt, Brushes.Black, toolTipRect)
            fntTitle.Dispose()
            fnt.Dispose()
        End If
    End Sub

#End Region

#Region " Mouse Handlers - MouseDown "
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        'If we pressed the right mouse button,
        'Then clear the list and return
        If e.Button = MouseButtons.Right Then
            ' Right click clears the selection in both modes.
            Me.rectList.Clear()

            Me.selectionRect = Rectangle.Empty
            UpdateSelection(False)
            Return
        End If

        'Check if we are in the rectangle selection mode
        If (Me.windowSorter Is Nothing) Then
            'Store the starting point of the rectangle
            Me.selectionRect.Location = e.Location
        End If

        ' Reached only for buttons other than the right button.
        MyBase.OnMouseDown(e)

    End Sub
#End Region

#Region " MouseMove Handler "
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If Me.windowSorter IsNot Nothing Then
            ' The window under the mouse gets the hover frame.
            Me.handleRect = Me.windowSorter.FindBestRectInList(Me.PointToScreen(e.Location))
        Else
            ' While the left button is held the selection follows the mouse. OnPaint normalizes
            ' it.
            If e.Button = MouseButtons.Left Then
                Me.selectionRect.Width = e.X - Me.selectionRect.X
                Me.selectionRect.Height = e.Y - Me.selectionRect.Y
            End If

            ' The 150x150 magnifier shows the point under the mouse. It sits to the lower right
            ' of the mouse, or on the other side where the screen ends, with its caption on the
            ' side toward the mouse.
            Me.magnifiedPoint = e.Location
            Me.magRect = New Rectangle(e.X + 20, e.Y + 20, 150, 150)
            If Me.magRect.Right > Me.ClientSize.Width Then Me.magRect.X = e.X - 170
            If Me.magRect.Bottom > Me.ClientSize.Height Then Me.magRect.Y = e.Y - 170
            Me.captionOnTop = (Me.magRect.Y > e.Y)
        End If

        ' The tooltip moves to the opposite corner when the mouse comes over it.
        Dim box As Rectangle = Me.captureBox
        If Me.toolTipAnchor = AnchorStyles.Bottom Then box.Location = New Point(Me.Width - box.Width, Me.Height - box.Height)
        If box.Contains(e.Location) Then
            If Me.toolTipAnchor = AnchorStyles.Bottom Then
                Me.toolTipAnchor = AnchorStyles.Top
            Else
                Me.toolTipAnchor = AnchorStyles.Bottom
            End If
        End If

        Me.Invalidate()
        MyBase.OnMouseMove(e)
    End Sub
#End Region

#Region " MouseUp Handler "
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If Not (Me.windowSorter Is Nothing) Then
            'Search for the window under the mouse
            Dim item As WindowEnumerator.WindowEntry = Me.windowSorter.FindBestRectInList(Me.PointToScreen(e.Location))

            If item IsNot Nothing Then
                ' Ctrl-click on a selected window removes it. A plain click on it leaves it
                ' selected. An unselected window is always added.
                If (Me.rectList.Contains(item)) Then
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        Me.rectList.Remove(item)
                    End If
                Else
                    Me.rectList.Add(item)
                End If
            End If

            ' While Ctrl is held nothing is committed, so several windows can be collected. A
            ' release without Ctrl commits, with False when the list is empty.
            If (Not My.Computer.Keyboard.CtrlKeyDown) Then
                If Me.rectList.Count = 0 Then
                    UpdateSelection(False)
                Else
                    UpdateSelection(True)
                End If

            End If
        Else
            'The below code is completely valid, because GetNormRect uses Math.Min etc and so
            'It works both when we go from left, top, bottomright or we start at the bottomRight
            'or anywhere else
            Me.selectionRect.Width = e.X - Me.selectionRect.X
            ' Mouse down at (300,200) and up at (100,50) gives a size of -200 by -150, which
            ' normalizes to (100,50,200,150).
            Me.selectionRect.Height = e.Y - Me.selectionRect.Y
            Me.selectionRect = GetNormRect(Me.selectionRect)

            ' A click without a drag leaves zero width or height and counts as no selection.
            If (Me.selectionRect.Width > 0) AndAlso (Me.selectionRect.Height > 0) Then
                UpdateSelection(True)
            Else
                UpdateSelection(False)

            End If
        End If

        MyBase.OnMouseUp(e)
    End Sub

#End Region

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Losing focus cancels the selection.
        UpdateSelection(False)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        'If escape key is pressed, then clear the selection
        If ((e.KeyCode = Keys.Escape)) Then
            'Clear the list of the selected windows
            Me.rectList.Clear()

            ' Escape clears both modes and does not reach the base handler. Other keys do.
            Me.selectionRect = Rectangle.Empty
            UpdateSelection(False)
        Else
            MyBase.OnKeyUp(e)
        End If

    End Sub

#Region " Dispose Windows.Form code "
    ''' <summary>
    ''' The pens and brush are disposed after the base Dispose. The fields are then set to Nothing
    ''' so a repeated call skips them.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            If disposing AndAlso Not (Me.resources Is Nothing) Then
                Me.resources.Dispose()
            End If
        Finally
            ' Call the base dispose method
            MyBase.Dispose(disposing)

            'GDI+ objects created in Forms are not dropped
            'so lets drop them
            If (Not (Me.hoverPen Is Nothing)) Then
                Me.hoverPen.Dispose()
            End If

            If (Not (Me.myPen Is Nothing)) Then
                Me.myPen.Dispose()
            End If

            If Not (myBrush Is Nothing) Then myBrush.Dispose()

            'Reset everything
            Me.myBrush = Nothing
            Me.hoverPen = Nothing
            Me.myPen = Nothing
        End Try
    End Sub

#End Region

End Class

#End Region
