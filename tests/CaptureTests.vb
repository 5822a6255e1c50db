Imports System.IO
Imports TelsaRen.PrintScreen

Public Class CaptureTests

    Private Shared ReadOnly MarkerColor As Color = Color.FromArgb(255, 0, 128)
    Private Shared ReadOnly MarkerBounds As New Rectangle(200, 150, 100, 80)

    Private Shared Sub Drag(ByVal picker As Form, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Raise(picker, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0))
        Raise(picker, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x2, y2, 0))
        Raise(picker, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x2, y2, 0))
    End Sub

    ''' <summary>
    ''' A plain coloured window at a known place, for the captures to find.
    ''' </summary>
    Private Shared Function ShowMarker() As Form
        Dim marker As New Form()
        marker.FormBorderStyle = FormBorderStyle.None
        marker.StartPosition = FormStartPosition.Manual
        marker.Bounds = MarkerBounds
        marker.BackColor = MarkerColor
        marker.Show()
        marker.Refresh()
        Application.DoEvents()
        Threading.Thread.Sleep(300)
        Return marker
    End Function

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "capture-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' While Capture shows the picker modally, the driver does to it what the user would.
    ''' </summary>
    Private Shared Sub CaptureWithPicker(ByVal userAction As Action(Of RegionSelectForm))
        Using driver As New ModalDriver(Of RegionSelectForm)(userAction)
            AppIcons.Capture()
        End Using
    End Sub

    <Fact>
    Public Sub PickerGivesTheDraggedRectangleInEachDirection()
        For Each ends As Integer() In {New Integer() {100, 50, 300, 200}, New Integer() {300, 200, 100, 50}, _
                                       New Integer() {300, 50, 100, 200}, New Integer() {100, 200, 300, 50}}
            Dim picker As New RegionSelectForm(New Bitmap(400, 300), Nothing)
            picker.Show()
            Drag(picker, ends(0), ends(1), ends(2), ends(3))
            Assert.Equal(DialogResult.OK, picker.DialogResult)
            Assert.Equal(New Rectangle(100, 50, 200, 150), picker.SelectionRectangle)
            Assert.True(picker.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub PickerCancelsOnEscapeRightClickAndAClickWithoutDrag()
        Dim picker As New RegionSelectForm(New Bitmap(400, 300), Nothing)
        picker.Show()
        Raise(picker, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 50, 0))
        Raise(picker, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 300, 200, 0))
        Raise(picker, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal(DialogResult.Cancel, picker.DialogResult)
        Assert.Equal(Rectangle.Empty, picker.SelectionRectangle)

        picker = New RegionSelectForm(New Bitmap(400, 300), Nothing)
        picker.Show()
        Raise(picker, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 50, 0))
        Raise(picker, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 300, 200, 0))
        Raise(picker, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 300, 200, 0))
        Assert.Equal(DialogResult.Cancel, picker.DialogResult)
        Assert.Equal(Rectangle.Empty, picker.SelectionRectangle)

        picker = New RegionSelectForm(New Bitmap(400, 300), Nothing)
        picker.Show()
        Drag(picker, 100, 50, 100, 50)
        Assert.Equal(DialogResult.Cancel, picker.DialogResult)
    End Sub

    Private Shared Function CountOtherPixels(ByVal shot As Bitmap, ByVal area As Rectangle) As Integer
        Dim count As Integer = 0
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If shot.GetPixel(x, y).ToArgb() <> MarkerColor.ToArgb() Then count += 1
            Next
        Next
        Return count
    End Function

    <Fact>
    Public Sub FullScreenIsSavedWithAndWithoutTheCursorAndGoesToTheClipboard()
        Dim marker As Form = ShowMarker()
        Dim folder As String = NewFolder()
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.FullScreen
        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.SaveDirect)
        PrintScreen.My.Settings.ImageOutputSaveDirectory = folder
        PrintScreen.My.Settings.ImageOutputSaveFilename = "%NUM%.bmp"
        PrintScreen.My.Settings.ImageOutputSaveImageFormat = "bmp"
        Cursor.Position = New Point(250, 190)
        AppIcons.IncludeCursor = False
        AppIcons.Capture()
        AppIcons.IncludeCursor = True
        AppIcons.Capture()

        ' Xvfb leaves the cursor out of the screen's pixels, so only the image it is drawn into
        ' shows it.
        Dim cursorArea As New Rectangle(250, 190, 32, 32)
        Using withoutCursor As New Bitmap(Path.Combine(folder, "1.bmp")), withCursor As New Bitmap(Path.Combine(folder, "2.bmp"))
            Assert.Equal(SystemInformation.VirtualScreen.Size, withoutCursor.Size)
            Assert.Equal(0, CountOtherPixels(withoutCursor, cursorArea))
            Assert.True(CountOtherPixels(withCursor, cursorArea) > 10)
        End Using

        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.Clipboard)
        Clipboard.SetText("before")
        AppIcons.Capture()
        marker.Close()
        ' Mono's clipboard on X11 takes the image but cannot hand an image back, so only its
        ' presence is checked.
        Assert.True(Clipboard.ContainsImage())
    End Sub

    <Fact>
    Public Sub RegionIsSavedUnderThePatternAndNothingOnCancel()
        Dim marker As Form = ShowMarker()
        Dim folder As String = NewFolder()
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.Region
        AppIcons.IncludeCursor = False
        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.SaveDirect)
        PrintScreen.My.Settings.ImageOutputSaveDirectory = folder
        PrintScreen.My.Settings.ImageOutputSaveFilename = "shot %NUM%.png"
        PrintScreen.My.Settings.ImageOutputSaveImageFormat = "bmp"
        File.WriteAllText(Path.Combine(folder, "shot 1.bmp"), "")
        File.WriteAllText(Path.Combine(folder, "shot 2.png"), "")

        CaptureWithPicker(Sub(picker) Raise(picker, "OnKeyUp", New KeyEventArgs(Keys.Escape)))
        Assert.Equal(2, Directory.GetFiles(folder).Length)

        CaptureWithPicker(Sub(picker) Drag(picker, 260, 200, 210, 160))
        marker.Close()
        Using saved As New Bitmap(Path.Combine(folder, "shot 2.bmp"))
            Assert.Equal(New Size(50, 40), saved.Size)
            Assert.Equal(MarkerColor.ToArgb(), saved.GetPixel(0, 0).ToArgb())
            Assert.Equal(MarkerColor.ToArgb(), saved.GetPixel(49, 39).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CapturesReachTheMailProgramAndTheEditor()
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.FullScreen
        AppIcons.IncludeCursor = False
        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.Email)
        Directory.CreateDirectory(MailClient.MailApplication.Folder)
        Dim before() As String = Directory.GetDirectories(MailClient.MailApplication.Folder)
        AppIcons.Capture()
        Dim kept As String = Directory.GetDirectories(MailClient.MailApplication.Folder).Except(before).Single()
        Using image As Image = Image.FromFile(Directory.GetFiles(kept).Single(Function(f) Not f.EndsWith("Body.txt")))
            Assert.Equal(SystemInformation.VirtualScreen.Size, image.Size)
        End Using

        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.ImageEditor)
        Using watcher As New MessageBoxWatcher()
            AppIcons.Capture()
            Application.DoEvents()
        End Using
        Dim editor As ImageEditorForm = Application.OpenForms.OfType(Of ImageEditorForm)().Last()
        Assert.Equal(SystemInformation.VirtualScreen.Size, editor.ImageEditControl1.ImageSize)
        editor.Close()
    End Sub

    <Fact>
    Public Sub FileNameTokensAreReplaced()
        Dim folder As String = NewFolder()
        PrintScreen.My.Settings.ImageOutputSaveDirectory = folder
        PrintScreen.My.Settings.ImageOutputSaveImageFormat = "png"
        Dim time As New DateTime(2024, 3, 5, 7, 8, 9, 45)
        PrintScreen.My.Settings.ImageOutputSaveFilename = "%yyyy%_%YYYY%_%MM%_%dd%_%DD%_%HH%_%mm%_%ss%_%sss%.png"
        Assert.Equal(Path.Combine(folder, "2024_2024_03_05_05_07_08_09_045.png"), AppIcons.GetSaveDirectFileName(time))

        PrintScreen.My.Settings.ImageOutputSaveFilename = "%appDir%"
        Assert.Equal(Application.StartupPath & ".png", AppIcons.GetSaveDirectFileName(time))

        PrintScreen.My.Settings.ImageOutputSaveFilename = "%YYYY%-%MM%-%DD% %NUM%.png"
        Assert.Equal(Path.Combine(folder, "2024-03-05 1.png"), AppIcons.GetSaveDirectFileName(time))
        File.WriteAllText(Path.Combine(folder, "2024-03-05 1.png"), "")
        File.WriteAllText(Path.Combine(folder, "2024-03-05 2.png"), "")
        Assert.Equal(Path.Combine(folder, "2024-03-05 3.png"), AppIcons.GetSaveDirectFileName(time))

        PrintScreen.My.Settings.ImageOutputSaveFilename = "%DD%.%MM%.%YYYY% %NUM%"
        Assert.Equal(Path.Combine(folder, "05.03.2024 1.png"), AppIcons.GetSaveDirectFileName(time))
        File.WriteAllText(Path.Combine(folder, "05.03.2024 1.png"), "")
        Assert.Equal(Path.Combine(folder, "05.03.2024 2.png"), AppIcons.GetSaveDirectFileName(time))
    End Sub

    <Fact>
    Public Sub WindowModesEndInTheirMessageWithoutTheWindowsCalls()
        Dim folder As String = NewFolder()
        AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.SaveDirect)
        PrintScreen.My.Settings.ImageOutputSaveDirectory = folder
        For Each mode As AppIcons.SelectionModeType In {AppIcons.SelectionModeType.Window, AppIcons.SelectionModeType.ActiveWindow}
            AppIcons.CurrentCaptureMode = mode
            Using watcher As New MessageBoxWatcher()
                AppIcons.Capture()
                Assert.Single(watcher.Texts)
            End Using
        Next
        Assert.Empty(Directory.GetFiles(folder))
    End Sub

End Class
