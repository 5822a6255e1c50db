''' <summary>
''' A small picker form that reads and writes the capture mode and cursor option held in shared
''' AppIcons state. The constructor checks the button matching the current mode. Clicking any mode
''' button stores that mode and closes the form, while losing focus or pressing Escape closes it
''' without changing the mode.
''' </summary>
Public Class CaptureModeDialog

    Public Sub New()
        InitializeComponent()

        Me.Icon = AppIcons.MainIcon

        Select Case AppIcons.CurrentCaptureMode
            Case AppIcons.SelectionModeType.FullScreen
                CheckButtonFullScreen.Checked = True
            Case AppIcons.SelectionModeType.ActiveWindow
                CheckButtonActiveWindow.Checked = True
            Case AppIcons.SelectionModeType.Window
                CheckButtonWindow.Checked = True
            Case AppIcons.SelectionModeType.Region
                CheckButtonRegion.Checked = True
        End Select
        CheckBoxIncludeCursor.Checked = AppIcons.IncludeCursor
        Me.BringToFront()
        ' The user32 call is made only on NT platforms, where the declared function exists.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then BringWindowToTop(Me.Handle)
    End Sub

    Private Sub CheckButtonFullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonFullScreen.Click
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.FullScreen
        Me.Close()
    End Sub

    Private Sub CheckBoxIncludeCursor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIncludeCursor.CheckedChanged
        ' The Visible test skips the CheckedChanged raised when the constructor sets the box from
        ' AppIcons.IncludeCursor, so only the user's clicks write back.
        If Me.Visible Then
            AppIcons.IncludeCursor = CheckBoxIncludeCursor.Checked
        End If
    End Sub

    Private Sub CheckButtonActiveWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonActiveWindow.Click
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.ActiveWindow
        Me.Close()
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
        MyBase.OnDeactivate(e)
        ' Clicking anywhere outside the form dismisses it, and the stored mode stays as it was.
        Me.Close()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Escape Then
            Me.Close()
            ' Returning True marks Escape as handled, so the base class never processes it.
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub CheckButtonWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonWindow.Click
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.Window
        Me.Close()
    End Sub

    Private Sub CheckButtonRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonRegion.Click
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.Region
        Me.Close()
    End Sub

#Region "Form to be activated"
    Public Declare Function BringWindowToTop Lib "user32" (ByVal HWnd As IntPtr) As IntPtr
#End Region

End Class
