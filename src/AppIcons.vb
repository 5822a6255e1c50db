''' <summary>
''' The program's start. It keeps the capture mode, the cursor choice, the output and the hot key
''' in the settings, registers the hot key and shows the notification-area icon, which is the way
''' to the program's screens.
''' </summary>
Public Module AppIcons

    Public Enum SelectionModeType
        FullScreen
        ActiveWindow
        Window
        Region
    End Enum

    Public Enum ImageOutputModeType
        Clipboard
        Email
        Printer
        SaveAs
        SaveDirect
        ImageEditor
    End Enum

    ''' <summary>
    ''' The program's folder under the common application data; it holds Licence.lic.
    ''' </summary>
    Public ReadOnly g_AppSettingsDirectory As String = "TelsaRenPrintScreen"

    ''' <summary>
    ''' The image formats that Save to folder offers, by the names that OptionsDialog stores.
    ''' </summary>
    Friend ReadOnly SaveImageFormats As String() = {"bmp", "png", "tiff", "gif", "jpg", "wmf", "emf", "ico"}

    Public ReadOnly MainIcon As Icon = LoadIcon()
    Public ReadOnly EditImageIcon As Icon = LoadIcon()

    Private WithEvents m_HotKey As GlobalHotKey
    Private WithEvents m_NotifyIcon As NotifyIcon

    Private Function LoadIcon() As Icon
        Return New Icon(GetType(AppIcons).Assembly.GetManifestResourceStream("TelsaRen.PrintScreen.Blank.ico"))
    End Function

    Public Property CurrentCaptureMode() As SelectionModeType
        Get
            Return CType([Enum].Parse(GetType(SelectionModeType), My.Settings.SelectionMode), SelectionModeType)
        End Get
        Set(ByVal value As SelectionModeType)
            My.Settings.SelectionMode = value.ToString()
            My.Settings.Save()
        End Set
    End Property

    Public Property IncludeCursor() As Boolean
        Get
            Return My.Settings.IncludeCursor
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IncludeCursor = value
            My.Settings.Save()
        End Set
    End Property

    Public ReadOnly Property OutputMode() As ImageOutputModeType
        Get
            Return CType([Enum].Parse(GetType(ImageOutputModeType), My.Settings.ImageOutputMode), ImageOutputModeType)
        End Get
    End Property

    Public Sub SetOutputMode(ByVal mode As ImageOutputModeType)
        My.Settings.ImageOutputMode = mode.ToString()
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Releases the hot key held so far and registers the one in the settings.
    ''' </summary>
    Public Sub RegisterHotKeys()
        If m_HotKey IsNot Nothing Then m_HotKey.Dispose()
        m_HotKey = New GlobalHotKey(My.Settings.HotKey)
    End Sub

    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' A key saved by LicenceDialog counts from the next start.
        Dim licenceFile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\" + g_AppSettingsDirectory + "\Licence.lic"
        If IO.File.Exists(licenceFile) Then
            LicenseValidator.SetLicenseKey(IO.File.ReadAllText(licenceFile))
        End If

        RegisterHotKeys()

        Dim menu As New ContextMenuStrip()
        menu.Items.Add("Options...", Nothing, AddressOf MenuOptions_Click)
        menu.Items.Add("Exit", Nothing, AddressOf MenuExit_Click)
        m_NotifyIcon = New NotifyIcon()
        m_NotifyIcon.Icon = MainIcon
        m_NotifyIcon.Text = My.Application.Info.ProductName
        m_NotifyIcon.ContextMenuStrip = menu
        m_NotifyIcon.Visible = True

        Application.Run()

        m_NotifyIcon.Visible = False
        m_NotifyIcon.Dispose()
        m_HotKey.Dispose()
    End Sub

    Private Sub NotifyIcon_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_NotifyIcon.MouseClick
        If e.Button = MouseButtons.Left Then
            Dim dlg As New CaptureModeDialog()
            dlg.Show()
            dlg.Activate()
        End If
    End Sub

    Private Sub MenuOptions_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As New OptionsDialog()
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    Private Sub MenuExit_Click(ByVal sender As Object, ByVal e As EventArgs)
        Application.ExitThread()
    End Sub

    Private Sub HotKey_HotKeyPressed(ByVal sender As Object, ByVal e As EventArgs) Handles m_HotKey.HotKeyPressed
        Capture()
    End Sub

    ''' <summary>
    ''' Captures the screen in the current capture mode and hands the image to the current output.
    ''' </summary>
    Public Sub Capture()
        Try
            Dim screen As Rectangle = SystemInformation.VirtualScreen
            Dim shot As Image = Nothing
            Dim screenImage As Image
            Select Case CurrentCaptureMode
                Case SelectionModeType.FullScreen
                    shot = CopyScreen(screen)
                Case SelectionModeType.ActiveWindow
                    shot = CopyScreen(WindowEnumerator.GetForegroundWindowRectangle())
                Case SelectionModeType.Region
                    screenImage = CopyScreen(screen)
                    Dim picker As New RegionSelectForm(screenImage, Nothing)
                    If picker.ShowDialog() = DialogResult.OK Then
                        shot = CutOut(screenImage, {picker.SelectionRectangle})
                    End If
                    picker.Dispose()
                    screenImage.Dispose()
                Case SelectionModeType.Window
                    ' The windows are listed before the picker covers them.
                    Dim windows As New WindowEnumerator()
                    screenImage = CopyScreen(screen)
                    Dim picker As New frmSelectAWindow(screenImage, windows)
                    If picker.ShowDialog() = DialogResult.OK Then
                        ' Window bounds are screen coordinates; the image starts at the
                        ' virtual screen's corner.
                        Dim parts As New List(Of Rectangle)
                        For Each window As WindowEnumerator.WindowEntry In picker.SelectedWindows
                            Dim part As Rectangle = window.GetScreenRectangle()
                            part.Offset(-screen.X, -screen.Y)
                            parts.Add(part)
                        Next
                        shot = CutOut(screenImage, parts)
                    End If
                    picker.Dispose()
                    screenImage.Dispose()
            End Select

            If shot IsNot Nothing Then SendToOutput(shot)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a rectangle of the screen into a new image, with the mouse cursor drawn where it
    ''' stands when IncludeCursor is set.
    ''' </summary>
    Private Function CopyScreen(ByVal bounds As Rectangle) As Image
        Dim shot As New Bitmap(bounds.Width, bounds.Height)
        Dim g As Graphics = Graphics.FromImage(shot)
        g.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size)
        If IncludeCursor Then
            Dim pointer As Cursor = Cursor.Current
            If pointer Is Nothing Then
                pointer = Cursors.Default
            End If
            pointer.Draw(g, New Rectangle(Cursor.Position.X - bounds.X - pointer.HotSpot.X, Cursor.Position.Y - bounds.Y - pointer.HotSpot.Y, SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height))
        End If
        g.Dispose()
        Return shot
    End Function

    ''' <summary>
    ''' Copies the parts of an image into a new image that just holds them all; what lies between
    ''' the parts stays transparent.
    ''' </summary>
    Private Function CutOut(ByVal source As Image, ByVal parts As IList(Of Rectangle)) As Image
        Dim bounds As Rectangle = parts(0)
        For Each part As Rectangle In parts
            bounds = Rectangle.Union(bounds, part)
        Next
        Dim shot As New Bitmap(bounds.Width, bounds.Height)
        Dim g As Graphics = Graphics.FromImage(shot)
        For Each part As Rectangle In parts
            g.DrawImage(source, New Rectangle(part.X - bounds.X, part.Y - bounds.Y, part.Width, part.Height), part, GraphicsUnit.Pixel)
        Next
        g.Dispose()
        Return shot
    End Function

    ''' <summary>
    ''' Hands the image to the output chosen in the options.
    ''' </summary>
    Private Sub SendToOutput(ByVal shot As Image)
        Select Case OutputMode
            Case ImageOutputModeType.Clipboard
                Clipboard.SetImage(shot)
            Case ImageOutputModeType.Printer
                ' As the editor's Print button does.
                Dim doc As New ImagePrintDocument(shot)
                Dim dlg As New PrintDialog()
                dlg.UseEXDialog = True
                dlg.Document = doc
                If dlg.ShowDialog() = DialogResult.OK Then
                    doc.Print()
                End If
                dlg.Dispose()
                doc.Dispose()
                shot.Dispose()
            Case ImageOutputModeType.SaveAs
                Dim dlg As New SaveFileDialog()
                dlg.DefaultExt = My.Settings.ImageOutputSaveImageFormat
                If dlg.ShowDialog() = DialogResult.OK Then
                    shot.Save(dlg.FileName, GetImageFormat(IO.Path.GetExtension(dlg.FileName).TrimStart("."c)))
                End If
                dlg.Dispose()
                shot.Dispose()
            Case ImageOutputModeType.SaveDirect
                shot.Save(GetSaveDirectFileName(DateTime.Now), GetImageFormat(My.Settings.ImageOutputSaveImageFormat))
                shot.Dispose()
            Case ImageOutputModeType.Email
                ' As the editor's E-mail button does.
                Dim filePath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), ResourceStringReader.LookupString(517481752))
                shot.Save(filePath, Imaging.ImageFormat.Png)
                shot.Dispose()
                ShareService.SendEmail(filePath, String.Empty)
                IO.File.Delete(filePath)
            Case Else
                ' The editor takes the image over; its own Save or Cancel ends it.
                Dim editor As New ImageEditorForm(shot)
                editor.Show()
        End Select
    End Sub

    ''' <summary>
    ''' The image format for a name that OptionsDialog stores; png for any other name.
    ''' </summary>
    Private Function GetImageFormat(ByVal name As String) As Imaging.ImageFormat
        Select Case name.ToLowerInvariant()
            Case "bmp"
                Return Imaging.ImageFormat.Bmp
            Case "tiff"
                Return Imaging.ImageFormat.Tiff
            Case "gif"
                Return Imaging.ImageFormat.Gif
            Case "jpg"
                Return Imaging.ImageFormat.Jpeg
            Case "wmf"
                Return Imaging.ImageFormat.Wmf
            Case "emf"
                Return Imaging.ImageFormat.Emf
            Case "ico"
                Return Imaging.ImageFormat.Icon
            Case Else
                Return Imaging.ImageFormat.Png
        End Select
    End Function

    ''' <summary>
    ''' The path in ImageOutputSaveDirectory named by ImageOutputSaveFilename, its tokens replaced:
    ''' %yyyy% or %YYYY% the year, %MM% the month, %dd% or %DD% the day, %HH% %mm% %ss% the time,
    ''' %sss% the milliseconds, %appDir% the program's folder, and %NUM% the first number from 1
    ''' up that names no existing file. The name carries the extension of ImageOutputSaveImageFormat.
    ''' </summary>
    Friend Function GetSaveDirectFileName(ByVal time As DateTime) As String
        Dim fileName As String = My.Settings.ImageOutputSaveFilename _
            .Replace("%yyyy%", time.ToString("yyyy")).Replace("%YYYY%", time.ToString("yyyy")) _
            .Replace("%MM%", time.ToString("MM")).Replace("%dd%", time.ToString("dd")).Replace("%DD%", time.ToString("dd")) _
            .Replace("%HH%", time.ToString("HH")).Replace("%mm%", time.ToString("mm")).Replace("%ss%", time.ToString("ss")) _
            .Replace("%sss%", time.ToString("fff")).Replace("%appDir%", Application.StartupPath)
        ' Only an image format's extension is replaced; any other name keeps all of its text and gets
        ' a closing dot, after which ChangeExtension adds the format's extension.
        If Array.IndexOf(SaveImageFormats, IO.Path.GetExtension(fileName).TrimStart("."c).ToLowerInvariant()) < 0 Then fileName &= "."
        fileName = IO.Path.ChangeExtension(fileName, My.Settings.ImageOutputSaveImageFormat)
        Dim filePath As String = IO.Path.Combine(My.Settings.ImageOutputSaveDirectory, fileName)
        If filePath.Contains("%NUM%") Then
            Dim num As Integer = 1
            Do While IO.File.Exists(filePath.Replace("%NUM%", num.ToString()))
                num += 1
            Loop
            filePath = filePath.Replace("%NUM%", num.ToString())
        End If
        Return filePath
    End Function

End Module
