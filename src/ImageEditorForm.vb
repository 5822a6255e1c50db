' Hosts an image editing canvas (ImageEditControl1) and connects the surrounding menus, tool
' strips, status bar and option popups to it. Tool buttons and single-letter keys set the canvas
' ToolMode and keep one button checked per strip. Tools with options open a popup below their
' button, and the values chosen there are copied back to the canvas and, for some, to My.Settings.
' Canvas events flow the other way to keep the colour chooser, size label, location label and zoom
' label and bar current, with bSyncingZoom stopping the bar and the canvas from driving each other
' in a loop. Save, Email and the resize items dispose the image they read through CanvasImage, and
' closing the form saves settings and disposes its controls.
Imports Microsoft.Win32
Imports System.Security
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Partial Public NotInheritable Class ImageEditorForm
    ''' <summary>
    ''' Win32 call made at the end of the constructor to raise the new window above others. Its
    ''' return value is ignored, so a window that cannot be raised does not affect construction.
    ''' </summary>
    <DllImport("user32", SetLastError:=True)> _
    Public Shared Function BringWindowToTop(ByVal hWnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Shared by every ImageEditorForm in the process. Once the Shown handler has displayed the
    ''' unlicensed notice, later editor windows skip it for the rest of the run.
    ''' </summary>
    Private Shared ms_bEditorFoundFail As Boolean = False

    ''' <summary>
    ''' Turn the canvas Size and Point values into display strings for the image size and location
    ''' labels in the status bar.
    ''' </summary>
    Private ConverterSize As New SizeConverter()
    Private ConverterPoint As New PointConverter()
    ''' <summary>
    ''' These three status-bar items are created here, appended to StatusStrip1 in the constructor
    ''' and disposed explicitly in OnClosed. WithEvents lets the Zoom region handlers receive their
    ''' Click and ValueChanged events.
    ''' </summary>
    Private WithEvents ToolStripStatusButtonZoomOut As New ToolStripButton()
    Private WithEvents ToolStripStatusZoomBar As New ZoomBar()
    Private WithEvents ToolStripStatusButtonZoomIn As New ToolStripButton()


    ''' <summary>
    ''' The constructor disposes sourceImage right after handing it to the canvas, so callers must
    ''' not use that image once the form has been built.
    ''' </summary>
    Public Sub New(ByVal sourceImage As Image)
        InitializeComponent()

        Me.ImageEditControl1.CanvasImage = sourceImage
        sourceImage.Dispose()

        ' Sets the size label for the initial image. Later changes arrive through the
        ' ImageSizeChanged handler.
        Me.UpdateImageSizeLabel(Nothing, Nothing)

        Me.Icon = AppIcons.EditImageIcon

        ' Restores the drawing options that the Draw, Line and Shape popups and the pixel-grid
        ' menu item store in My.Settings. OnClosed persists them with My.Settings.Save.
        Me.ImageEditControl1.DropShadow = My.Settings.ImageEditDropShadow
        Me.ImageEditControl1.AntiAlias = My.Settings.ImageEditAntiAlias
        Me.ImageEditControl1.ShowPixelGrid = My.Settings.ImageEditPixelGrid

        AeroGlassExtender.ApplyRenderer(Me.ToolStrip2)


        ' AutoSize is turned off so that the explicit Height takes effect, which makes the hosted
        ' bar the same height as the zoom buttons beside it.
        Me.ToolStripStatusZoomBar.AutoSize = False
        Me.ToolStripStatusZoomBar.Height = Me.ToolStripStatusButtonZoomOut.Height
        Me.ToolStripStatusZoomBar.TickStyle = TickStyle.None

        ' The bar works in tenths of zoom. Values 1..100 map to a canvas Zoom of 0.1..10.0,
        ' through Zoom*10 in DrawZoomLevel and Value/10 in ToolStripStatusZoomBar_ValueChanged.
        ' Large and small steps are both 10, which is a change of 1.0 in Zoom per step.
        Me.ToolStripStatusZoomBar.Maximum = 100
        Me.ToolStripStatusZoomBar.Minimum = 1
        Me.ToolStripStatusZoomBar.LargeChange = 10
        Me.ToolStripStatusZoomBar.SmallChange = 10
        Me.ToolStripStatusZoomBar.TickFrequency = 10

        Me.ToolStripStatusButtonZoomIn.ToolTipText = ResourceStrings.GetStringResource21()
        Me.ToolStripStatusButtonZoomIn.Image = ResourceStrings.GetBitmapResource31()
        Me.ToolStripStatusButtonZoomOut.ToolTipText = ResourceStrings.GetStringResource23()
        Me.ToolStripStatusButtonZoomOut.Image = ResourceStrings.GetBitmapResource32()

        ' Moves the bar to the canvas's starting zoom before the bar is hosted. bSyncingZoom makes
        ' the resulting ValueChanged return without writing the value back to the canvas.
        Me.DrawZoomLevel(Nothing, Nothing)

        Me.ToolStripStatusLabelZoom.ToolTipText = ResourceStrings.GetStringResource22()


        ' Wraps the bar so it can sit in StatusStrip1, and sets the tooltip on the host item. The
        ' three items are appended after the strip's existing items in zoom-out, bar, zoom-in
        ' order.
        Dim zoomBarHost As New ToolStripControlHost(Me.ToolStripStatusZoomBar)
        zoomBarHost.ToolTipText = ResourceStrings.GetStringResource24()

        Me.StatusStrip1.Items.Add(Me.ToolStripStatusButtonZoomOut)
        Me.StatusStrip1.Items.Add(zoomBarHost)
        Me.StatusStrip1.Items.Add(Me.ToolStripStatusButtonZoomIn)

        ' This is the same text DrawZoomLevel writes: a format string filled with the zoom as a
        ' rounded percentage, so a Zoom of 1.25 shows 125. Math.Round rounds half to even, so 12.5
        ' becomes 12.
        Me.ToolStripStatusLabelZoom.Text = String.Format(ResourceStringReader.LookupString(517482053), Math.Round(Me.ImageEditControl1.Zoom * 100.0R))

        ' On Win32NT with major version 6 or later, the canvas gets no border and the side panel
        ' gets a 1-pixel right margin beside the line drawn by PanelSide_Paint. Other systems get
        ' a 3D canvas border, no margin and a system-rendered status strip.
        If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
            Me.ImageEditControl1.BorderStyle = BorderStyle.None
            Me.PanelSide.Margin = New Padding(0, 0, 1, 0)
        Else
            Me.ImageEditControl1.BorderStyle = BorderStyle.Fixed3D
            Me.PanelSide.Margin = New Padding(0, 0, 0, 0)
            Me.StatusStrip1.RenderMode = ToolStripRenderMode.System
        End If

        ' The managed BringToFront runs on every platform. The user32 BringWindowToTop call is
        ' made only when the platform is Win32NT.
        Me.BringToFront()
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then ImageEditorForm.BringWindowToTop(Me.Handle)
    End Sub

    ''' <summary>
    ''' Canvas colour changes are pushed into the colour chooser. ColorChooserControl1_ColorChanged
    ''' carries changes the other way.
    ''' </summary>
    Private Sub ImageEditControl1_ColorPrimaryChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageEditControl1.ColorPrimaryChanged
        Me.ColorChooserControl1.SetForeColor(Me.ImageEditControl1.ColorPrimary)
    End Sub

    Private Sub ImageEditControl1_ColorSecondaryChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageEditControl1.ColorSecondaryChanged
        Me.ColorChooserControl1.SetBackColor(Me.ImageEditControl1.ColorSecondary)
    End Sub


    ''' <summary>
    ''' Also called directly with Nothing arguments from the constructor and after the resize
    ''' dialogs, so it must not read sender or e.
    ''' </summary>
    Private Sub UpdateImageSizeLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageEditControl1.ImageSizeChanged
        Me.ToolStripStatusLabelImageSize.Text = Me.ConverterSize.ConvertToString(Me.ImageEditControl1.ImageSize)
    End Sub

    ''' <summary>
    ''' Single-letter tool shortcuts, shared by both tool strips and the canvas. They are ignored
    ''' while a mouse button is held, while the canvas reports text through HasText, and when Alt,
    ''' Ctrl or Shift is down. Each letter calls the matching Click handler, so a key has the same
    ''' effect as clicking the button, option popup included. B and P both pick Draw, O picks Shape
    ''' and K picks Eyedrop, Pixelate has no key, and every other key is ignored.
    ''' </summary>
    Private Sub ToolShortcut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStrip1.KeyDown, ImageEditControl1.KeyDown, ToolStrip2.KeyDown
        If Not Control.MouseButtons = Windows.Forms.MouseButtons.None Then
            Return
        End If
        If Me.ImageEditControl1.HasText() Then
            Return
        End If
        If e.Alt Then
            Return
        End If
        If e.Control Then
            Return
        End If
        If e.Shift Then
            Return
        End If
        Select Case e.KeyCode
            Case Keys.S
                Me.ToolStripButtonToolSelect_Click(Nothing, Nothing)

                Return
            Case Keys.Z
                Me.ToolStripButtonToolZoom_Click(Nothing, Nothing)

                Return
            Case Keys.B, Keys.P
                Me.ToolStripButtonToolDraw_Click(Nothing, Nothing)

                Return
            Case Keys.F
                Me.ToolStripButtonToolFill_Click(Nothing, Nothing)

                Return
            Case Keys.E
                Me.ToolStripButtonToolErase_Click(Nothing, Nothing)

                Return
            Case Keys.L
                Me.ToolStripButtonToolLine_Click(Nothing, Nothing)

                Return
            Case Keys.O
                Me.ToolStripButtonToolShape_Click(Nothing, Nothing)

                Return
            Case Keys.T
                Me.ToolStripButtonToolText_Click(Nothing, Nothing)

                Return
            Case Keys.K
                Me.ToolStripButtonToolEyedrop_Click(Nothing, Nothing)

                Return
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Shows the selection's location and size when a mouse button is down and the selection has
    ''' nonzero width and height. Otherwise it shows the canvas ImageCursorPosition. A zero-width or
    ''' zero-height selection therefore falls back to the cursor position even during a drag.
    ''' </summary>
    Private Sub ImageEditControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImageEditControl1.MouseMove
        Dim strLocation As String = String.Empty

        If Not Control.MouseButtons = Windows.Forms.MouseButtons.None AndAlso _
          Not Me.ImageEditControl1.SelectionRegion.Width = 0 AndAlso _
          Not Me.ImageEditControl1.SelectionRegion.Height = 0 Then

            strLocation = String.Format(ResourceStringReader.LookupString(517482064), _
              Me.ConverterPoint.ConvertToString(Me.ImageEditControl1.SelectionRegion.Location), _
              Me.ImageEditControl1.SelectionRegion.Size.Width, _
              Me.ImageEditControl1.SelectionRegion.Size.Height)

        Else
            strLocation = Me.ConverterPoint.ConvertToString(Me.ImageEditControl1.ImageCursorPosition)

        End If


        ' The label is written and the strip repainted only when the text changes. This avoids
        ' forcing a StatusStrip1 refresh on every mouse event over an unchanged position.
        If Not Me.ToolStripStatusLabelLocation.Text = strLocation Then

            Me.ToolStripStatusLabelLocation.Text = strLocation

            Me.StatusStrip1.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Both chooser colours are copied into the canvas on any chooser change, whichever one the
    ''' user altered.
    ''' </summary>
    Private Sub ColorChooserControl1_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorChooserControl1.ColorChanged
        Me.ImageEditControl1.ColorPrimary = Me.ColorChooserControl1.GetForeColor()
        Me.ImageEditControl1.ColorSecondary = Me.ColorChooserControl1.GetBackColor()
    End Sub

    ''' <summary>
    ''' Shown fires when the form is first displayed. The license check runs on every editor, but
    ''' the shared flag limits the notice to the first unlicensed window of the run.
    ''' </summary>
    Private Sub ImageEditorForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Not LicenseValidator.IsCurrentLicenseValid() AndAlso Not ms_bEditorFoundFail Then
            MessageBox.Show(ResourceStrings.GetStringResource19(), ResourceStrings.GetStringResource20(), MessageBoxButtons.OK)
            ms_bEditorFoundFail = True
        End If
    End Sub

    ''' <summary>
    ''' Draws a 1-pixel vertical line down the panel's last column. For a 120-pixel-wide panel, the
    ''' line runs at x = 119 from top to bottom.
    ''' </summary>
    Private Sub PanelSide_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSide.Paint

        e.Graphics.DrawLine(SystemPens.WindowFrame, _
          Me.PanelSide.Width - 1, _
          0, _
          Me.PanelSide.Width - 1, _
          Me.PanelSide.Height)

    End Sub

    ''' <summary>
    ''' Settings are saved first so that options changed through the popups and the pixel-grid item
    ''' persist. The canvas, the form and the three status items are then disposed. The collect,
    ''' wait-for-finalizers, collect sequence lets objects whose finalizers ran after the first pass
    ''' be reclaimed by the second.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)
        My.Settings.Save()

        Me.ImageEditControl1.Dispose()
        Me.Dispose()
        Me.ToolStripStatusButtonZoomOut.Dispose()
        Me.ToolStripStatusZoomBar.Dispose()
        Me.ToolStripStatusButtonZoomIn.Dispose()

        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

#Region "Tools"
    ''' <summary>
    ''' Each tool Click handler sets ToolMode and checks its own button. The handlers for tools with
    ''' options also queue the matching MouseHover handler through UiDispatcher.InvokeLater, so the
    ''' options popup opens on a click as well as on hover. Keyboard shortcuts and Paste call these
    ''' handlers with Nothing arguments.
    ''' </summary>
    Private Sub ToolStripButtonToolSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolSelect.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Select
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolSelect)

    End Sub

    Private Sub ToolStripButtonToolZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolZoom.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Zoom
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolZoom)
        UiDispatcher.InvokeLater(New EventHandler(AddressOf Me.ToolStripButtonToolZoom_MouseHover), Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Returns at once unless the Zoom button is checked, so hovering an inactive tool shows
    ''' nothing. The Static bShowing flag, kept per form instance, blocks a second popup while one
    ''' is open, for example when a hover arrives while the popup queued by the Click is showing.
    ''' ZoomControl is given the canvas, and nothing is read back after ShowPopup.
    ''' </summary>
    Private Sub ToolStripButtonToolZoom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolZoom.MouseHover

        If Not Me.ToolStripButtonToolZoom.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New ZoomControl(Me.ImageEditControl1)
        popup.BackColor = Me.BackColor
        ' The popup's top-left corner is the button's bottom-left, converted from ToolStrip2
        ' client coordinates to screen coordinates. The region passed to PopupHost joins the popup
        ' rectangle with the button's screen rectangle.
        Dim x As Integer = Me.ToolStripButtonToolZoom.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolZoom.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolZoom.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetZoomComboBoxes())
        popup.Dispose()
        bShowing = False

    End Sub

    Private Sub ToolStripButtonToolDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolDraw.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Draw

        ToolStripButtonCheckedChange(Me.ToolStripButtonToolDraw)
        UiDispatcher.InvokeLater(New EventHandler(AddressOf Me.ToolStripButtonToolDraw_MouseHover), Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The Draw popup is seeded from the canvas BorderWidth, AntiAlias and DropShadow. After
    ''' ShowPopup returns, the chosen values are written back to the canvas. AntiAlias and
    ''' DropShadow also go to My.Settings so the constructor restores them next time, while
    ''' BorderWidth is not stored.
    ''' </summary>
    Private Sub ToolStripButtonToolDraw_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolDraw.MouseHover

        If Not Me.ToolStripButtonToolDraw.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New ZoomControl()
        popup.BackColor = Me.BackColor
        popup.SetZoomValue(Me.ImageEditControl1.BorderWidth)
        popup.SetAntiAlias(Me.ImageEditControl1.AntiAlias)
        popup.SetDropShadowChecked(Me.ImageEditControl1.DropShadow)
        Dim x As Integer = Me.ToolStripButtonToolDraw.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolDraw.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolDraw.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetZoomComboBoxes())
        Me.ImageEditControl1.BorderWidth = popup.GetZoomValue()
        Me.ImageEditControl1.AntiAlias = popup.IsAntiAliasChecked()
        Me.ImageEditControl1.DropShadow = popup.IsDropShadowChecked()
        My.Settings.ImageEditAntiAlias = popup.IsAntiAliasChecked()
        My.Settings.ImageEditDropShadow = popup.IsDropShadowChecked()
        popup.Dispose()
        bShowing = False

    End Sub

    Private Sub ToolStripButtonToolEyedrop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonToolEyedrop.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Eyedrop

        ToolStripButtonCheckedChange(Me.ToolStripButtonToolEyedrop)

    End Sub

    Private Sub ToolStripButtonToolLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolLine.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Line
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolLine)
        UiDispatcher.InvokeLater(New EventHandler(AddressOf Me.ToolStripButtonToolLine_MouseHover), Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Works like the Draw popup. Line and Draw share one BorderWidth, AntiAlias and DropShadow on
    ''' the canvas, so a change made here also applies to Draw, and the reverse.
    ''' </summary>
    Private Sub ToolStripButtonToolLine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolLine.MouseHover

        If Not Me.ToolStripButtonToolLine.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New ZoomControl()
        popup.BackColor = Me.BackColor
        popup.SetZoomValue(Me.ImageEditControl1.BorderWidth)
        popup.SetAntiAlias(Me.ImageEditControl1.AntiAlias)
        popup.SetDropShadowChecked(Me.ImageEditControl1.DropShadow)
        Dim x As Integer = Me.ToolStripButtonToolLine.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolLine.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolLine.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetZoomComboBoxes())
        Me.ImageEditControl1.BorderWidth = popup.GetZoomValue()
        Me.ImageEditControl1.AntiAlias = popup.IsAntiAliasChecked()
        Me.ImageEditControl1.DropShadow = popup.IsDropShadowChecked()
        My.Settings.ImageEditDropShadow = popup.IsDropShadowChecked()
        My.Settings.ImageEditAntiAlias = popup.IsAntiAliasChecked()
        popup.Dispose()
        bShowing = False

    End Sub

    Private Sub ToolStripButtonToolFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolFill.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Fill
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolFill)

    End Sub

    Private Sub ToolStripButtonToolErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolErase.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Erase
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolErase)

        UiDispatcher.InvokeLater(New EventHandler(AddressOf Me.ToolStripButtonToolErase_MouseHover), Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Erase uses only the width. The check boxes are hidden and only BorderWidth is copied back,
    ''' so AntiAlias and DropShadow keep their values and nothing is written to settings.
    ''' </summary>
    Private Sub ToolStripButtonToolErase_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolErase.MouseHover

        If Not Me.ToolStripButtonToolErase.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New ZoomControl()
        popup.BackColor = Me.BackColor
        popup.SetZoomValue(Me.ImageEditControl1.BorderWidth)
        popup.HideCheckBoxes()
        Dim x As Integer = Me.ToolStripButtonToolErase.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolErase.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolErase.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetZoomComboBoxes())
        Me.ImageEditControl1.BorderWidth = popup.GetZoomValue()
        popup.Dispose()
        bShowing = False

    End Sub

    Private Sub ToolStripButtonToolText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolText.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Text
        ToolStripButtonCheckedChange(Me.ToolStripButtonToolText)

        UiDispatcher.InvokeLater(New EventHandler(AddressOf Me.ToolStripButtonToolText_MouseHover), Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' FontFormatToolbar is given the canvas, and nothing is read back after ShowPopup. Its font
    ''' combo boxes are passed to PopupHost in the same way the other popups pass theirs.
    ''' </summary>
    Private Sub ToolStripButtonToolText_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolText.MouseHover

        If Not Me.ToolStripButtonToolText.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New FontFormatToolbar(Me.ImageEditControl1)
        popup.BackColor = Me.BackColor
        Dim x As Integer = Me.ToolStripButtonToolText.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolText.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolText.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetFontComboBoxes())
        popup.Dispose()
        bShowing = False

    End Sub


    ''' <summary>
    ''' The Shape popup is opened by a direct call here, not queued through UiDispatcher.InvokeLater
    ''' as Draw, Line, Erase, Text and Zoom are.
    ''' </summary>
    Private Sub ToolStripButtonToolShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonToolShape.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Shape

        ToolStripButtonCheckedChange(Me.ToolStripButtonToolShape)

        Me.ToolStripButtonToolShape_MouseHover(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Mirrors the Draw and Line popups, using ShapeToolPanel's SetSize and GetSize for
    ''' BorderWidth. All three tools therefore share one width, one anti-alias flag and one
    ''' drop-shadow flag.
    ''' </summary>
    Private Sub ToolStripButtonToolShape_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      ToolStripButtonToolShape.MouseHover

        If Not Me.ToolStripButtonToolShape.Checked Then
            Return
        End If
        Static bShowing As Boolean = False
        If bShowing Then
            Return
        End If
        bShowing = True
        Dim popup As New ShapeToolPanel(Me.ImageEditControl1)
        popup.BackColor = Me.BackColor
        popup.SetSize(Me.ImageEditControl1.BorderWidth)
        popup.SetAntiAlias(Me.ImageEditControl1.AntiAlias)
        popup.SetDropShadow(Me.ImageEditControl1.DropShadow)
        Dim x As Integer = Me.ToolStripButtonToolShape.Bounds.X
        Dim ptPopup As New Point(x, Me.ToolStripButtonToolShape.Bounds.Bottom)
        ptPopup = Me.ToolStrip2.PointToScreen(ptPopup)
        Dim rgnPopup As New Region(New Rectangle(ptPopup, popup.Size))
        rgnPopup.Union(Me.ToolStrip2.RectangleToScreen(Me.ToolStripButtonToolShape.Bounds))
        PopupHost.ShowPopup(ptPopup, popup, rgnPopup, popup.GetSizeComboBoxes())
        Me.ImageEditControl1.BorderWidth = popup.GetSize()
        Me.ImageEditControl1.AntiAlias = popup.GetAntiAlias()
        Me.ImageEditControl1.DropShadow = popup.GetDropShadow()
        My.Settings.ImageEditAntiAlias = popup.GetAntiAlias()
        My.Settings.ImageEditDropShadow = popup.GetDropShadow()
        popup.Dispose()
        bShowing = False

    End Sub


    ''' <summary>
    ''' Pixelate has no options popup and no keyboard shortcut.
    ''' </summary>
    Private Sub ToolStripButtonPixelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    ToolStripButtonPixelate.Click

        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Pixelate

        ToolStripButtonCheckedChange(Me.ToolStripButtonPixelate)
    End Sub

    ''' <summary>
    ''' Makes the buttons of the given button's own strip act as a radio group. The given button is
    ''' checked and every other ToolStripButton in button.Owner.Items is unchecked, whether or not
    ''' it is a tool. Items that are not ToolStripButtons are left unchanged.
    ''' </summary>
    Private Sub ToolStripButtonCheckedChange(ByVal button As ToolStripButton)
        For Each item As ToolStripItem In button.Owner.Items
            If item Is button Then
                button.Checked = True
            ElseIf TypeOf item Is ToolStripButton Then
                DirectCast(item, ToolStripButton).Checked = False
            End If
        Next
        ' Refreshes the location label for the new tool. This uses the Nothing-argument call that
        ' ImageEditControl1_MouseMove allows.
        Me.ImageEditControl1_MouseMove(Nothing, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Passes every key straight to the base class. The tool letters are handled in
    ''' ToolShortcut_KeyDown instead.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#Region "Menu Options"

#Region "File"

    ''' <summary>
    ''' Filter index 6 is preselected, and the FilterIndex the user finally picks chooses the
    ''' format. An index outside 1..8 falls back to PNG. The cases assume the filter string lists
    ''' the formats in this order.
    ''' </summary>
    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonSave.Click

        Try
            Dim dlg As New SaveFileDialog()
            dlg.OverwritePrompt = True
            dlg.AddExtension = True
            dlg.Title = ResourceStrings.GetStringResource16()
            dlg.Filter = ResourceStringReader.LookupString(517482104)
            dlg.FilterIndex = 6
            If Not dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return
            End If
            Dim fileName As String = dlg.FileName
            Dim img As Image
            Dim imgFormat As ImageFormat = ImageFormat.Png
            Select Case dlg.FilterIndex
                Case 1
                    imgFormat = ImageFormat.Bmp
                Case 2
                    imgFormat = ImageFormat.Emf
                Case 3
                    imgFormat = ImageFormat.Exif
                Case 4
                    imgFormat = ImageFormat.Gif
                Case 5
                    imgFormat = ImageFormat.Jpeg
                Case 6
                    imgFormat = ImageFormat.Png
                Case 7
                    imgFormat = ImageFormat.Tiff
                Case 8
                    imgFormat = ImageFormat.Wmf
            End Select
            ' The image from CanvasImage is disposed once saved, and a successful save closes the
            ' editor. A failure in the dialog or the save shows a message and writes the message
            ' and stack trace to the application event log.
            img = Me.ImageEditControl1.CanvasImage
            img.Save(fileName, imgFormat)
            img.Dispose()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(String.Format(ResourceStrings.GetStringResource17(), ex.Message), ResourceStrings.GetStringResource18(), MessageBoxButtons.OK)
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Copying the whole image ends the editing session, just as Save does.
    ''' </summary>
    Private Sub ToolStripButtonCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonCopyAll.Click

        Me.ImageEditControl1.CopyAll()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The print document is built from the canvas image. The dialog and document are both disposed
    ''' whether or not printing was confirmed.
    ''' </summary>
    Private Sub ToolStripButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonPrint.Click

        Dim dlg As PrintDialog
        Dim doc As ImagePrintDocument
        Dim img As Image = Me.ImageEditControl1.CanvasImage
        doc = New ImagePrintDocument(img)
        dlg = New PrintDialog()
        dlg.UseEXDialog = True
        dlg.Document = doc
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            doc.Print()
        End If
        dlg.Dispose()
        doc.Dispose()
    End Sub

    ''' <summary>
    ''' The image is written as PNG to a fixed file name under the local application data folder and
    ''' handed to ShareService.SendEmail with an empty second argument. The file is then deleted,
    ''' and a failed delete is ignored. A failure while saving or sending logs only the message,
    ''' without the stack trace, and shows an error box.
    ''' </summary>
    Private Sub ToolStripButtonEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonEmail.Click

        Try
            Dim filePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), ResourceStringReader.LookupString(517481752))
            Dim img As Image = Me.ImageEditControl1.CanvasImage
            img.Save(filePath, ImageFormat.Png)
            img.Dispose()
            ShareService.SendEmail(filePath, String.Empty)
            Try
                File.Delete(filePath)
                Return
            Catch exDelete As Exception
                Return
            End Try
        Catch ex As Exception
            EventLog.WriteEntry(My.Application.Info.ProductName, ex.Message)
            MessageBox.Show(ResourceStrings.GetStringResource10(), ResourceStrings.GetStringResource11(), MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ToolStripButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripButtonCancel.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' The File menu items forward to the matching toolbar handlers with Nothing arguments, so each
    ''' action has one implementation.
    ''' </summary>
    Private Sub MenuItemFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFileSave.Click
        Me.ToolStripButtonSave_Click(Nothing, Nothing)
    End Sub

    Private Sub MenuItemFileCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFileCopyAll.Click
        Me.ToolStripButtonCopyAll_Click(Nothing, Nothing)
    End Sub

    Private Sub MenuItemFileEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFileEmail.Click
        Me.ToolStripButtonEmail_Click(Nothing, Nothing)
    End Sub

    Private Sub MenuItemFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFilePrint.Click
        Me.ToolStripButtonPrint_Click(Nothing, Nothing)
    End Sub

    Private Sub MenuItemFileCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFileCancel.Click
        Me.ToolStripButtonCancel_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Image Menu"

    ''' <summary>
    ''' Crop to selection is enabled only while the menu is open and the canvas reports CanCrop.
    ''' Closing the menu enables it again, so its state is computed fresh each time the menu opens.
    ''' </summary>
    Private Sub MenuItemImage_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemImage.DropDownOpening
        Me.MenuItemImageCropToSelection.Enabled = Me.ImageEditControl1.CanCrop
    End Sub

    Private Sub MenuItemImage_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemImage.DropDownClosed
        Me.MenuItemImageCropToSelection.Enabled = True
    End Sub

    Private Sub MenuItemImageRotate180_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      MenuItemImageRotate180.Click

        Me.ImageEditControl1.Rotate180()
    End Sub

    Private Sub MenuItemImageRotate270_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      MenuItemImageRotate270.Click

        Me.ImageEditControl1.Rotate90CCW()
    End Sub

    Private Sub MenuItemImageRotate90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      MenuItemImageRotate90.Click

        Me.ImageEditControl1.Rotate90CW()
    End Sub

    Private Sub MenuItemImageFlipVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemImageFlipVertical.Click

        Me.ImageEditControl1.FlipVertical()
    End Sub

    Private Sub MenuItemImageFlipHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemImageFlipHorizontal.Click

        Me.ImageEditControl1.FlipHorizontal()
    End Sub

    Private Sub MenuItemEffectsBlackWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemEffectsBlackWhite.Click

        Me.ImageEditControl1.ConvertToGrayscale()
    End Sub

    ''' <summary>
    ''' ImageResizeDialog is built from the current image, and its ResizeImage produces the
    ''' replacement that SetImage loads into the canvas. The size label is refreshed even when the
    ''' dialog is cancelled. Errors show a message box without logging.
    ''' </summary>
    Private Sub MenuItemImageCanvasSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemImageCanvasSize.Click

        Try
            Dim dlg As ImageResizeDialog
            Dim img As Image = Me.ImageEditControl1.CanvasImage
            dlg = New ImageResizeDialog(img)
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim newImage As Image = dlg.ResizeImage(img)
                ' The new image is disposed right after SetImage. The working image from
                ' CanvasImage is disposed whether or not the dialog was confirmed.
                Me.ImageEditControl1.SetImage(newImage, False)
                newImage.Dispose()
            End If
            dlg.Dispose()
            img.Dispose()
            Me.UpdateImageSizeLabel(Nothing, Nothing)
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetStringResource08(), ResourceStrings.GetStringResource09(), MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the canvas-size item, but through ImageScaleDialog and with its
    ''' own error strings.
    ''' </summary>
    Private Sub MenuItemImageResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         MenuItemImageResize.Click

        Try
            Dim dlg As ImageScaleDialog
            Dim img As Image = Me.ImageEditControl1.CanvasImage
            dlg = New ImageScaleDialog(img)
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim newImage As Image = dlg.ResizeImage(img)
                Me.ImageEditControl1.SetImage(newImage, False)
                newImage.Dispose()
            End If
            dlg.Dispose()
            img.Dispose()
            Me.UpdateImageSizeLabel(Nothing, Nothing)
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetStringResource14(), ResourceStrings.GetStringResource15(), MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub MenuItemImageCrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemImageCropToSelection.Click

        Me.ImageEditControl1.CropToSelection()
    End Sub

#End Region

#Region "Edit Menu"

    ''' <summary>
    ''' The Edit items reflect the canvas Can* properties only while the drop-down is open.
    ''' DropDownClosed enables them all again.
    ''' </summary>
    Private Sub MenuItemEdit_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEdit.DropDownOpening
        Me.MenuItemEditUndo.Enabled = Me.ImageEditControl1.CanUndo
        Me.MenuItemEditRedo.Enabled = Me.ImageEditControl1.CanRedo
        Me.MenuItemEditCut.Enabled = Me.ImageEditControl1.CanCut
        Me.MenuItemEditCopy.Enabled = Me.ImageEditControl1.CanCopy
        Me.MenuItemEditPaste.Enabled = Me.ImageEditControl1.CanPaste
        Me.MenuItemEditDelete.Enabled = Me.ImageEditControl1.CanDelete
    End Sub

    Private Sub MenuItemEdit_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEdit.DropDownClosed
        Me.MenuItemEditUndo.Enabled = True
        Me.MenuItemEditRedo.Enabled = True
        Me.MenuItemEditCut.Enabled = True
        Me.MenuItemEditCopy.Enabled = True
        Me.MenuItemEditPaste.Enabled = True
        Me.MenuItemEditDelete.Enabled = True
    End Sub

    Private Sub MenuItemEditUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditUndo.Click
        Me.ImageEditControl1.Undo()
    End Sub

    Private Sub MenuItemEditRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditRedo.Click
        Me.ImageEditControl1.Redo()
    End Sub

    Private Sub MenuItemEditCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditCut.Click
        Me.ImageEditControl1.Cut()
    End Sub

    Private Sub MenuItemEditCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditCopy.Click
        Me.ImageEditControl1.Copy()
    End Sub

    ''' <summary>
    ''' Because the closed menu leaves Paste enabled, a click can arrive when nothing can be pasted,
    ''' so CanPaste is checked here. Before pasting, the handler switches to the Select tool and
    ''' checks its button.
    ''' </summary>
    Private Sub MenuItemEditPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditPaste.Click
        If Me.ImageEditControl1.CanPaste Then
            Me.ToolStripButtonToolSelect_Click(Nothing, Nothing)
            Me.ImageEditControl1.Paste()
        End If
    End Sub

    Private Sub MenuItemEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEditDelete.Click


        Me.ImageEditControl1.Delete()

    End Sub

    Private Sub MenuItemEditSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditSelectAll.Click
        Me.ImageEditControl1.SelectAll()
    End Sub

#End Region

#Region "Help"
    ''' <summary>
    ''' With a valid license, the user is asked Yes/No first and only Yes opens the license dialog.
    ''' With an invalid license, AndAlso skips the question and the dialog opens directly.
    ''' </summary>
    Private Sub MenuItemHelpLicence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        MenuItemHelpLicence.Click

        If LicenseValidator.IsCurrentLicenseValid() AndAlso _
          MessageBox.Show(ResourceStrings.GetStringResource12(), _
                          ResourceStrings.GetStringResource13(), _
                          MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If
        Dim licenceDlg As New TelsaRen.PrintScreen.LicenceDialog
        licenceDlg.ShowDialog()

    End Sub

    Private Sub MenuItemHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    MenuItemHelpAbout.Click

        Dim aboutDlg As New TelsaRen.PrintScreen.AboutDialog

        aboutDlg.ShowDialog()

    End Sub
#End Region

#Region "Zoom"

    Private bSyncingZoom As Boolean = False
    ''' <summary>
    ''' Handles ZoomChanged and is also called from the constructor. The label is updated on every
    ''' call, but the bar is moved only when the change did not come from the bar. For example, Zoom
    ''' 2.25 gives a label of 225 and a bar value of Math.Round(22.5) = 22, since Math.Round rounds
    ''' half to even.
    ''' </summary>
    Private Sub DrawZoomLevel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageEditControl1.ZoomChanged
        Me.ToolStripStatusLabelZoom.Text = String.Format(ResourceStringReader.LookupString(517482053), Math.Round(Me.ImageEditControl1.Zoom * 100.0R))

        Me.StatusStrip1.Refresh()


        If Me.bSyncingZoom Then
            Return
        End If


        ' The flag is raised while Value is set so that the bar's ValueChanged handler returns
        ' without writing the rounded value back to the canvas. Without it, a zoom of 2.25 would
        ' be snapped to 2.2.
        Me.bSyncingZoom = True

        Dim rounded As Double = Math.Round(Me.ImageEditControl1.Zoom * 10.0R)

        Me.ToolStripStatusZoomBar.Value = CInt(rounded)

        Me.bSyncingZoom = False

    End Sub


    Private Sub ToolStripStatusButtonZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ToolStripStatusButtonZoomIn.Click

        Me.ImageEditControl1.ZoomIn()

    End Sub

    Private Sub ToolStripStatusButtonZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ToolStripStatusButtonZoomOut.Click

        Me.ImageEditControl1.ZoomOut()
    End Sub

    ''' <summary>
    ''' When the user moves the bar, Zoom becomes Value / 10, so 37 gives 3.7. The flag makes the
    ''' resulting ZoomChanged update only the label and leave the bar where the user put it.
    ''' </summary>
    Private Sub ToolStripStatusZoomBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ToolStripStatusZoomBar.ValueChanged

        If Me.bSyncingZoom Then
            Return
        End If
        Me.bSyncingZoom = True
        Me.ImageEditControl1.Zoom = Me.ToolStripStatusZoomBar.Value / 10.0R
        Me.bSyncingZoom = False

    End Sub


#End Region

    ''' <summary>
    ''' Re-enables the zoom items that the opening handler may have disabled.
    ''' </summary>
    Private Sub MenuItemView_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemView.DropDownClosed

        Me.MenuItemViewZoomIn.Enabled = True
        Me.MenuItemViewZoomOut.Enabled = True
        Me.MenuItemViewZoomToSelection.Enabled = True

    End Sub

    ''' <summary>
    ''' The zoom-in and zoom-out limits match the bar's range: zoom in is offered below 10.0 and
    ''' zoom out above 0.1. Zoom to selection needs the Select tool and a selection with positive
    ''' width and height.
    ''' </summary>
    Private Sub MenuItemView_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemView.DropDownOpening

        Me.MenuItemViewPixelGrid.Checked = Me.ImageEditControl1.ShowPixelGrid

        Me.MenuItemViewZoomIn.Enabled = Me.ImageEditControl1.Zoom < 10.0R
        Me.MenuItemViewZoomOut.Enabled = Me.ImageEditControl1.Zoom > 0.1R

        Dim rectImage As Rectangle = Me.ImageEditControl1.SelectionRegion

        Me.MenuItemViewZoomToSelection.Enabled = Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Select AndAlso _
          rectImage.Width > 0 AndAlso _
          rectImage.Height > 0


    End Sub

    Private Sub MenuItemViewZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewZoomIn.Click
        Me.ToolStripStatusButtonZoomIn_Click(Nothing, Nothing)
    End Sub

    Private Sub MenuItemViewZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewZoomOut.Click
        Me.ToolStripStatusButtonZoomOut_Click(Nothing, Nothing)

    End Sub

    Private Sub MenuItemViewZoomToSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewZoomToSelection.Click
        Me.ImageEditControl1.ZoomToSelection()

    End Sub


    ''' <summary>
    ''' Actual size means Zoom 1.0, which shows as 100 on the label and 10 on the bar.
    ''' </summary>
    Private Sub MenuItemViewActualSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewActualSize.Click
        Me.ImageEditControl1.Zoom = 1.0R
    End Sub

    ''' <summary>
    ''' Toggles the grid and stores the new state in My.Settings, which the constructor reads for
    ''' the next editor.
    ''' </summary>
    Private Sub MenuItemViewPixelGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewPixelGrid.Click
        Me.ImageEditControl1.ShowPixelGrid = Not Me.ImageEditControl1.ShowPixelGrid
        My.Settings.ImageEditPixelGrid = Me.ImageEditControl1.ShowPixelGrid
    End Sub

#End Region

End Class
