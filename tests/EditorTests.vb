Imports System.Reflection
Imports TelsaRen.PrintScreen

Public Class EditorTests

    Private Shared Sub AssertColor(ByVal expected As Color, ByVal actual As Color)
        Assert.Equal(expected.ToArgb(), actual.ToArgb())
    End Sub

    Private Shared Function AnyPixel(ByVal editor As ImageEditor, ByVal area As Rectangle, ByVal test As Func(Of Color, Boolean)) As Boolean
        Using image As Bitmap = DirectCast(editor.CanvasImage, Bitmap)
            For x As Integer = area.Left To area.Right - 1
                For y As Integer = area.Top To area.Bottom - 1
                    If test(image.GetPixel(x, y)) Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub ToolButtonsAndLetterShortcutsChooseTheTool()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        form.ToolStripButtonToolFill.PerformClick()
        Assert.Equal(ImageEditor.EditorTool.Fill, editor.ToolMode)
        Assert.True(form.ToolStripButtonToolFill.Checked)
        Assert.False(form.ToolStripButtonToolSelect.Checked)
        form.ToolStripButtonPixelate.PerformClick()
        Assert.Equal(ImageEditor.EditorTool.Pixelate, editor.ToolMode)

        For Each shortcut In {(Keys.L, ImageEditor.EditorTool.Line), (Keys.P, ImageEditor.EditorTool.Draw), (Keys.E, ImageEditor.EditorTool.Erase),
                              (Keys.K, ImageEditor.EditorTool.EyeDrop), (Keys.F, ImageEditor.EditorTool.Fill), (Keys.T, ImageEditor.EditorTool.Text),
                              (Keys.Z, ImageEditor.EditorTool.Zoom), (Keys.S, ImageEditor.EditorTool.Select)}
            PressKey(editor, shortcut.Item1)
            Assert.Equal(shortcut.Item2, editor.ToolMode)
        Next
        ' A modifier leaves the letter to the menus, and letters typed as text stay text.
        PressKey(editor, Keys.F Or Keys.Control)
        Assert.Equal(ImageEditor.EditorTool.Select, editor.ToolMode)
        editor.ToolMode = ImageEditor.EditorTool.Text
        Click(editor, New Point(20, 20))
        PressKey(editor, Keys.F)
        Assert.Equal(ImageEditor.EditorTool.Text, editor.ToolMode)
        form.Close()
    End Sub

    <Fact>
    Public Sub StrokesLinesAndShapesDrawInThePrimaryColourWithShadowsAndFillInTheSecondary()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Antialias = False
        editor.DropShadow = False
        editor.ColorPrimary = Color.Black
        editor.ColorSecondary = Color.Red

        editor.ToolMode = ImageEditor.EditorTool.Line
        Drag(editor, New Point(10, 10), New Point(60, 10))
        AssertColor(Color.Black, PixelAt(editor, 30, 10))
        AssertColor(Color.White, PixelAt(editor, 30, 14))

        editor.ToolMode = ImageEditor.EditorTool.Shape
        editor.ShapeType = ImageEditor.ShapeKind.FilledRectangle
        Drag(editor, New Point(10, 30), New Point(50, 60))
        AssertColor(Color.Red, PixelAt(editor, 30, 44))
        AssertColor(Color.Black, PixelAt(editor, 10, 44))

        editor.ToolMode = ImageEditor.EditorTool.Draw
        Drag(editor, New Point(60, 40), New Point(90, 40))
        AssertColor(Color.Black, PixelAt(editor, 76, 40))
        AssertColor(Color.White, PixelAt(editor, 76, 46))
        ' A stroke may start in the margin beside the image; its preview is painted meanwhile.
        Raise(editor, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 4, 78, 0))
        editor.DrawToBitmap(New Bitmap(editor.Width, editor.Height), editor.ClientRectangle)
        Raise(editor, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 4, 78, 0))
        editor.DropShadow = True
        Drag(editor, New Point(60, 50), New Point(90, 50))
        Assert.True(PixelAt(editor, 76, 56).R < 250)
        form.Close()
    End Sub

    <Fact>
    Public Sub FillStopsAtEdgesAndTheEyedropperPicksThePrimaryColour()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Antialias = False
        editor.ColorPrimary = Color.Black
        editor.ToolMode = ImageEditor.EditorTool.Line
        Drag(editor, New Point(50, 0), New Point(50, 79))
        editor.ColorPrimary = Color.Blue
        editor.ToolMode = ImageEditor.EditorTool.Fill
        Click(editor, New Point(20, 20))
        AssertColor(Color.Blue, PixelAt(editor, 2, 2))
        AssertColor(Color.White, PixelAt(editor, 80, 20))

        editor.ColorPrimary = Color.Black
        editor.ToolMode = ImageEditor.EditorTool.EyeDrop
        Click(editor, New Point(20, 30))
        AssertColor(Color.Blue, editor.ColorPrimary)
        AssertColor(Color.Blue, form.ColorChooserControl1.GetForeColor())
        form.Close()
    End Sub

    <Fact>
    Public Sub TypedTextIsDrawnAtTheMarkerAndTheMarkerCanBeDragged()
        Dim form As ImageEditorForm = OpenEditor(120, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.ColorPrimary = Color.Black
        editor.ToolMode = ImageEditor.EditorTool.Text
        Click(editor, New Point(20, 30))
        TypeText(editor, "WW")
        Assert.True(editor.HasText())
        ' The marker's handle sits left of the marker; dragging it moves the text.
        Drag(editor, New Point(10, 30), New Point(70, 30))
        editor.ToolMode = ImageEditor.EditorTool.Select
        Assert.False(editor.HasText())
        Dim dark As Func(Of Color, Boolean) = Function(c) c.R < 128
        Assert.True(AnyPixel(editor, New Rectangle(80, 20, 30, 25), dark))
        Assert.False(AnyPixel(editor, New Rectangle(15, 20, 30, 25), dark))
        form.Close()
    End Sub

    <Fact>
    Public Sub EraseLeavesWhiteAndPixelateAveragesBlocks()
        Dim form As ImageEditorForm = OpenEditor(64, 64, Color.Black)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Antialias = False
        editor.ColorPrimary = Color.Blue
        editor.BorderWidth = 4
        editor.ToolMode = ImageEditor.EditorTool.Erase
        Drag(editor, New Point(10, 10), New Point(40, 10))
        AssertColor(Color.White, PixelAt(editor, 26, 10))
        AssertColor(Color.Blue, editor.ColorPrimary)

        editor.ToolMode = ImageEditor.EditorTool.Pixelate
        Drag(editor, New Point(0, 0), New Point(48, 48))
        ' The 8-pixel block holding the erased stroke is now an even grey.
        Dim block As Color = PixelAt(editor, 24, 8)
        AssertColor(block, PixelAt(editor, 31, 15))
        Assert.InRange(CInt(block.R), 1, 254)
        AssertColor(Color.Black, PixelAt(editor, 60, 60))
        ' After a click with the tool and two undos, the stroke is not pasted back.
        Click(editor, New Point(60, 60))
        editor.Undo()
        editor.Undo()
        Drag(editor, New Point(0, 0), New Point(48, 48))
        AssertColor(Color.Black, PixelAt(editor, 24, 8))

        ' Escape in the middle of an erase stroke gives the pen its colour back.
        editor.ToolMode = ImageEditor.EditorTool.Erase
        Raise(editor, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 18, 66, 0))
        PressKey(editor, Keys.Escape)
        Raise(editor, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 18, 66, 0))
        editor.ToolMode = ImageEditor.EditorTool.Line
        Drag(editor, New Point(10, 58), New Point(40, 58))
        AssertColor(Color.Blue, PixelAt(editor, 26, 58))
        form.Close()
    End Sub

    <Fact>
    Public Sub SelectionMovesAndResizesByItsBodyAndGrips()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        DrawRedBox(editor, New Point(10, 10), New Point(30, 30))

        Drag(editor, New Point(10, 10), New Point(30, 30))
        Assert.Equal(New Rectangle(10, 10, 20, 20), editor.SelectionRegion)
        Drag(editor, New Point(20, 20), New Point(60, 30))
        Assert.Equal(New Rectangle(50, 20, 20, 20), editor.SelectionRegion)
        ' The bottom-right grip sits 3 pixels outside the corner.
        Drag(editor, New Point(73, 43), New Point(83, 53))
        Assert.Equal(New Rectangle(50, 20, 33, 33), editor.SelectionRegion)
        editor.CommitTempLayer()
        AssertColor(Color.White, PixelAt(editor, 20, 20))
        AssertColor(Color.Red, PixelAt(editor, 66, 36))
        form.Close()
    End Sub

    <Fact>
    Public Sub CanvasGripsResizeTheCanvas()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Antialias = False
        editor.ColorPrimary = Color.Black
        editor.ToolMode = ImageEditor.EditorTool.Line
        Drag(editor, New Point(10, 10), New Point(10, 20))

        Drag(editor, New Point(103, 83), New Point(123, 93))
        Assert.Equal(New Size(123, 93), editor.ImageSize)
        Assert.Equal("123, 93", form.ToolStripStatusLabelImageSize.Text)
        Drag(editor, New Point(-3, -3), New Point(5, 7))
        Assert.Equal(New Size(118, 86), editor.ImageSize)
        AssertColor(Color.Black, PixelAt(editor, 5, 5))
        editor.Undo()
        Assert.Equal(New Size(123, 93), editor.ImageSize)
        form.Close()
    End Sub

    <Fact>
    Public Sub ZoomToolZoomsInOnAClickAndToADraggedRectangle()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.ToolMode = ImageEditor.EditorTool.Zoom
        Drag(editor, New Point(0, 0), New Point(50, 20))
        Assert.Equal(2.0R, editor.Zoom)
        editor.Zoom = 1.0R
        Click(editor, New Point(20, 20))
        Assert.Equal(1.25R, editor.Zoom)
        form.Close()
    End Sub

    <Fact>
    Public Sub EditMenuCopiesCutsDeletesAndUndoes()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        DrawRedBox(editor, New Point(0, 0), New Point(20, 20))

        form.MenuItemEdit.ShowDropDown()
        Assert.False(form.MenuItemEditCopy.Enabled)
        Assert.True(form.MenuItemEditUndo.Enabled)
        form.MenuItemEdit.HideDropDown()
        Assert.True(form.MenuItemEditCopy.Enabled)

        ' Mono cannot read an image back from the clipboard, so only its presence is checked.
        Clipboard.Clear()
        Drag(editor, New Point(0, 0), New Point(10, 10))
        form.MenuItemEditCopy.PerformClick()
        Assert.True(Clipboard.ContainsImage())
        AssertColor(Color.Red, PixelAt(editor, 5, 5))
        Clipboard.Clear()
        form.MenuItemEditCut.PerformClick()
        Assert.True(Clipboard.ContainsImage())
        AssertColor(Color.White, PixelAt(editor, 5, 5))

        form.MenuItemEditSelectAll.PerformClick()
        Assert.Equal(New Rectangle(0, 0, 100, 80), editor.SelectionRegion)
        form.MenuItemEditDelete.PerformClick()
        AssertColor(Color.White, PixelAt(editor, 15, 15))
        form.MenuItemEditUndo.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 15, 15))
        form.MenuItemEditRedo.PerformClick()
        AssertColor(Color.White, PixelAt(editor, 15, 15))
        form.Close()
    End Sub

    <Fact>
    Public Sub ImageMenuRotatesFlipsCropsAndTurnsGrey()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Antialias = False
        editor.ColorPrimary = Color.Red
        editor.ToolMode = ImageEditor.EditorTool.Line
        Drag(editor, New Point(0, 0), New Point(0, 2))

        form.MenuItemImageRotate90.PerformClick()
        Assert.Equal(New Size(80, 100), editor.ImageSize)
        Assert.Equal("80, 100", form.ToolStripStatusLabelImageSize.Text)
        AssertColor(Color.Red, PixelAt(editor, 79, 0))
        form.MenuItemImageRotate180.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 0, 99))
        form.MenuItemImageRotate270.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 99, 79))
        form.MenuItemImageFlipHorizontal.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 0, 79))
        form.MenuItemImageFlipVertical.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 0, 0))
        ' A selection lifted by a click inside it turns with the image.
        editor.ToolMode = ImageEditor.EditorTool.Select
        Drag(editor, New Point(0, 0), New Point(10, 10))
        Click(editor, New Point(5, 5))
        form.MenuItemImageFlipHorizontal.PerformClick()
        AssertColor(Color.Red, PixelAt(editor, 99, 0))
        form.MenuItemImageFlipHorizontal.PerformClick()

        form.MenuItemEffectsBlackWhite.PerformClick()
        Dim grey As Color = PixelAt(editor, 0, 0)
        Assert.True(grey.R = grey.G AndAlso grey.G = grey.B AndAlso grey.R < 255)

        form.MenuItemImage.ShowDropDown()
        Assert.False(form.MenuItemImageCropToSelection.Enabled)
        form.MenuItemImage.HideDropDown()
        editor.ToolMode = ImageEditor.EditorTool.Select
        Drag(editor, New Point(0, 0), New Point(30, 20))
        form.MenuItemImageCropToSelection.PerformClick()
        Assert.Equal(New Size(30, 20), editor.ImageSize)
        Assert.Equal("30, 20", form.ToolStripStatusLabelImageSize.Text)
        form.MenuItemEditUndo.PerformClick()
        Assert.Equal("100, 80", form.ToolStripStatusLabelImageSize.Text)
        Assert.True(editor.AutoScrollMinSize.Width > 100)

        ' A moved selection is merged, then cropped where it now lies.
        Drag(editor, New Point(0, 0), New Point(30, 20))
        Drag(editor, New Point(10, 10), New Point(60, 50))
        form.MenuItemImageCropToSelection.PerformClick()
        Assert.Equal(New Size(30, 20), editor.ImageSize)
        form.Close()
    End Sub

    <Fact>
    Public Sub ViewMenuZoomsAndShowsThePixelGrid()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        form.MenuItemViewZoomIn.PerformClick()
        Assert.Equal(1.25R, editor.Zoom)
        form.MenuItemViewZoomOut.PerformClick()
        form.MenuItemViewZoomOut.PerformClick()
        Assert.Equal(0.9R, editor.Zoom)
        form.MenuItemViewActualSize.PerformClick()
        Assert.Equal(1.0R, editor.Zoom)

        form.MenuItemView.ShowDropDown()
        Assert.False(form.MenuItemViewZoomToSelection.Enabled)
        form.MenuItemView.HideDropDown()
        Drag(editor, New Point(0, 0), New Point(50, 20))
        form.MenuItemView.ShowDropDown()
        Assert.True(form.MenuItemViewZoomToSelection.Enabled)
        form.MenuItemView.HideDropDown()
        form.MenuItemViewZoomToSelection.PerformClick()
        Assert.Equal(2.0R, editor.Zoom)

        For Each limit As Double In {10.0R, 0.1R}
            editor.Zoom = limit
            form.MenuItemView.ShowDropDown()
            Assert.Equal(limit < 1.0R, form.MenuItemViewZoomIn.Enabled)
            Assert.Equal(limit > 1.0R, form.MenuItemViewZoomOut.Enabled)
            form.MenuItemView.HideDropDown()
        Next

        Dim grid As Boolean = editor.ShowPixelGrid
        form.MenuItemViewPixelGrid.PerformClick()
        Assert.Equal(Not grid, editor.ShowPixelGrid)
        Assert.Equal(Not grid, PrintScreen.My.Settings.ImageEditPixelGrid)
        form.Close()
    End Sub

    <Fact>
    Public Sub StatusStripShowsTheSizeAndKeepsTheZoomBarInStep()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        Dim bar As TrackBar = DirectCast(form.StatusStrip1.Items.OfType(Of ToolStripControlHost)().Single().Control, TrackBar)
        Assert.Equal("100, 80", form.ToolStripStatusLabelImageSize.Text)
        editor.Zoom = 2.5R
        Assert.Equal(25, bar.Value)
        bar.Value = 40
        Assert.Equal(4.0R, editor.Zoom)
        form.Close()
    End Sub

    <Fact>
    Public Sub OptionsAreReadAtStartAndSavedWhenTheFormCloses()
        PrintScreen.My.Settings.ImageEditDropShadow = True
        PrintScreen.My.Settings.ImageEditAntiAlias = False
        PrintScreen.My.Settings.ImageEditPixelGrid = False
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Assert.True(form.ImageEditControl1.DropShadow)
        Assert.False(form.ImageEditControl1.Antialias)
        form.MenuItemViewPixelGrid.PerformClick()
        form.Close()
        PrintScreen.My.Settings.Reload()
        Assert.True(PrintScreen.My.Settings.ImageEditPixelGrid)
        Assert.True(PrintScreen.My.Settings.ImageEditDropShadow)
        Assert.False(PrintScreen.My.Settings.ImageEditAntiAlias)
        PrintScreen.My.Settings.Reset()
    End Sub

    <Fact>
    Public Sub WithoutALicenceTheImageTurnsGreyAndTheReminderShowsOnce()
        GetType(ImageEditorForm).GetField("ms_bEditorFoundFail", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, False)
        Using watcher As New MessageBoxWatcher()
            Dim image As New Bitmap(10, 10)
            image.SetPixel(0, 0, Color.Red)
            Dim form As New ImageEditorForm(image)
            form.Show()
            Application.DoEvents()
            Dim grey As Color = PixelAt(form.ImageEditControl1, 0, 0)
            Assert.True(grey.R = grey.G AndAlso grey.G = grey.B)
            form.Close()
            form = New ImageEditorForm(New Bitmap(10, 10))
            form.Show()
            Application.DoEvents()
            form.Close()
            Assert.Equal({ResourceStrings.GetStringResource19()}, watcher.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub UndoKeepsTwentyStepsAndANewEditClearsRedo()
        Dim form As ImageEditorForm = OpenEditor(30, 30, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        For i As Integer = 1 To 21
            editor.FlipHorizontal()
        Next
        Dim undone As Integer = 0
        Do While editor.CanUndo
            editor.Undo()
            undone += 1
        Loop
        Assert.Equal(20, undone)
        Assert.True(editor.CanRedo)
        editor.Redo()
        editor.FlipVertical()
        Assert.False(editor.CanRedo)
        form.Close()
    End Sub

    <Fact>
    Public Sub FloodFillTakesOnlyPixelsCloserThanTheTolerance()
        Dim source As New Bitmap(4, 1)
        source.SetPixel(0, 0, Color.FromArgb(100, 100, 100))
        source.SetPixel(1, 0, Color.FromArgb(120, 100, 100))
        source.SetPixel(2, 0, Color.FromArgb(126, 100, 100))
        source.SetPixel(3, 0, Color.FromArgb(100, 100, 100))
        Using filled As Bitmap = DirectCast(ImageEditor.ImageFilters.FloodFill(source, New Point(0, 0), Color.Blue, 0.1), Bitmap)
            AssertColor(Color.Blue, filled.GetPixel(1, 0))
            AssertColor(Color.FromArgb(126, 100, 100), filled.GetPixel(2, 0))
            AssertColor(Color.FromArgb(100, 100, 100), filled.GetPixel(3, 0))
        End Using
    End Sub

    <Fact>
    Public Sub ZoomStepsStopAtTheLimits()
        Dim form As ImageEditorForm = OpenEditor(30, 30, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        editor.Zoom = 1.75R
        editor.ZoomIn()
        Assert.Equal(2.0R, editor.Zoom)
        editor.Zoom = 20.0R
        Assert.Equal(10.0R, editor.Zoom)
        editor.ZoomIn()
        Assert.Equal(10.0R, editor.Zoom)
        editor.Zoom = 0.1R
        editor.ZoomOut()
        Assert.Equal(0.1R, editor.Zoom)
        editor.ZoomIn()
        Assert.Equal(0.2R, editor.Zoom)
        form.Close()
    End Sub

End Class
