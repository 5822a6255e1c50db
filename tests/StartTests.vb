Imports TelsaRen.PrintScreen

Public Class StartTests

    <Fact>
    Public Sub CaptureModeDialogButtonsSetAndKeepTheMode()
        AppIcons.CurrentCaptureMode = AppIcons.SelectionModeType.Window
        Dim dlg As New CaptureModeDialog()
        Assert.True(dlg.CheckButtonWindow.Checked)
        Assert.False(dlg.CheckButtonFullScreen.Checked)
        dlg.Show()
        dlg.CheckButtonRegion.PerformClick()
        Assert.True(dlg.IsDisposed)
        PrintScreen.My.Settings.Reload()
        Assert.Equal(AppIcons.SelectionModeType.Region, AppIcons.CurrentCaptureMode)

        dlg = New CaptureModeDialog()
        Assert.True(dlg.CheckButtonRegion.Checked)
        dlg.Show()
        dlg.CheckButtonActiveWindow.PerformClick()
        PrintScreen.My.Settings.Reload()
        Assert.Equal(AppIcons.SelectionModeType.ActiveWindow, AppIcons.CurrentCaptureMode)
    End Sub

    <Fact>
    Public Sub CaptureModeDialogCursorBoxStoresOnlyTheUsersChange()
        AppIcons.IncludeCursor = True
        Dim dlg As New CaptureModeDialog()
        Assert.True(dlg.CheckBoxIncludeCursor.Checked)
        dlg.Show()
        dlg.CheckBoxIncludeCursor.Checked = False
        dlg.Close()
        PrintScreen.My.Settings.Reload()
        Assert.False(AppIcons.IncludeCursor)
        Assert.False(New CaptureModeDialog().CheckBoxIncludeCursor.Checked)
    End Sub

    Private Shared Sub ChooseOptions(ByVal key As String, ByVal ctrl As Boolean, ByVal alt As Boolean, ByVal shift As Boolean, ByVal output As RadioButton, ByVal formatIndex As Integer, ByVal dlg As OptionsDialog)
        dlg.ComboBoxCaptureKey.SelectedItem = key
        dlg.CheckBoxCaptureKeyCtrl.Checked = ctrl
        dlg.CheckBoxCaptureKeyAlt.Checked = alt
        dlg.CheckBoxCaptureKeyShift.Checked = shift
        output.Checked = True
        dlg.ComboBoxDestinationImageFormat.SelectedIndex = formatIndex
    End Sub

    <Fact>
    Public Sub OptionsOkStoresTheKeyOutputAndFormatAndLoadShowsThemAgain()
        Using watcher As New MessageBoxWatcher()
            Dim dlg As New OptionsDialog()
            dlg.Show()
            ChooseOptions("G", True, False, True, dlg.RadioButtonDestinationClipboard, 4, dlg)
            dlg.ButtonOk.PerformClick()
            dlg.Close()
            ' Under Mono the hot key cannot be registered, and GlobalHotKey says so.
            Assert.Single(watcher.Texts)
            PrintScreen.My.Settings.Reload()
            Assert.Equal(Keys.G Or Keys.Control Or Keys.Shift, PrintScreen.My.Settings.HotKey)
            Assert.Equal(AppIcons.ImageOutputModeType.Clipboard, AppIcons.OutputMode)
            Assert.Equal("jpg", PrintScreen.My.Settings.ImageOutputSaveImageFormat)

            dlg = New OptionsDialog()
            dlg.Show()
            Assert.Equal("G", dlg.ComboBoxCaptureKey.Text)
            Assert.True(dlg.CheckBoxCaptureKeyCtrl.Checked AndAlso dlg.CheckBoxCaptureKeyShift.Checked)
            Assert.False(dlg.CheckBoxCaptureKeyAlt.Checked)
            Assert.True(dlg.RadioButtonDestinationClipboard.Checked)
            Assert.Equal("jpg", dlg.ComboBoxDestinationImageFormat.Text)
            Assert.False(dlg.TextBoxDestinationDirectory.Enabled)

            ChooseOptions("F7", False, True, False, dlg.RadioButtonDestinationSaveDirect, 0, dlg)
            dlg.TextBoxDestinationFilename.Text = "%yyyy% shot.bmp"
            dlg.ButtonOk.PerformClick()
            dlg.Close()
            PrintScreen.My.Settings.Reload()
            Assert.Equal(Keys.F7 Or Keys.Alt, PrintScreen.My.Settings.HotKey)
            Assert.Equal(AppIcons.ImageOutputModeType.SaveDirect, AppIcons.OutputMode)
            Assert.Equal("bmp", PrintScreen.My.Settings.ImageOutputSaveImageFormat)
            Assert.Equal("%yyyy% shot.bmp", PrintScreen.My.Settings.ImageOutputSaveFilename)

            dlg = New OptionsDialog()
            dlg.Show()
            Assert.Equal("F7", dlg.ComboBoxCaptureKey.Text)
            Assert.True(dlg.CheckBoxCaptureKeyAlt.Checked)
            Assert.True(dlg.TextBoxDestinationDirectory.Enabled)
            dlg.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OptionsOkKeepsTheDefaultFormat()
        PrintScreen.My.Settings.Reset()
        Dim dlg As New OptionsDialog()
        dlg.Show()
        Assert.Equal("png", dlg.ComboBoxDestinationImageFormat.Text)
        dlg.ButtonOk.PerformClick()
        dlg.Close()
        Assert.Equal("png", PrintScreen.My.Settings.ImageOutputSaveImageFormat)
    End Sub

End Class
