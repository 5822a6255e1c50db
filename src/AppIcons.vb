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
        Using dlg As New OptionsDialog()
            dlg.ShowDialog()
        End Using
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
    End Sub

End Module
