Imports System.IO
Imports TelsaRen.PrintScreen

Public Class LicenceTests

    Private Shared ReadOnly Service As Net.HttpListener = LicenceService.LicenceService.Start(LicenceService.LicenceService.DefaultPrefix)

    Shared Sub New()
        ' The test host does not read the program's App.config, so the setting is pointed at the
        ' stand-in here, as App.config does for the program.
        PrintScreen.My.Settings("TelsaRen_PrintScreen_LicenceRequest_LicenceRequest") = LicenceService.LicenceService.DefaultPrefix & "LicenceRequest.asmx"
    End Sub

    Private Shared ReadOnly LicenceFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), AppIcons.g_AppSettingsDirectory, "Licence.lic")

    Private Shared Function EnterLicence(ByVal text As String) As List(Of String)
        Using watcher As New MessageBoxWatcher()
            Dim dlg As New LicenceDialog()
            dlg.Show()
            dlg.TextBox1.Text = text
            dlg.ButtonOK.PerformClick()
            dlg.Close()
            Return watcher.Texts
        End Using
    End Function

    <Fact>
    Public Sub ACodeIsSentToTheServiceAndRefused()
        If File.Exists(LicenceFile) Then File.Delete(LicenceFile)
        Dim texts As List(Of String) = EnterLicence("ABCDE-12345-FGHIJ")
        Assert.Equal("ABCDE-12345-FGHIJ", LicenceService.LicenceService.Requests.Last()(0))
        Assert.Equal({ResourceStrings.GetStringResource29()}, texts)
        Assert.False(File.Exists(LicenceFile))
        Assert.False(LicenseValidator.IsCurrentLicenseValid())
    End Sub

    <Fact>
    Public Sub AnyOtherEntryIsCheckedLocallyAndASavedKeyIsDeleted()
        Directory.CreateDirectory(Path.GetDirectoryName(LicenceFile))
        File.WriteAllText(LicenceFile, "old key")
        Dim requests As Integer = LicenceService.LicenceService.Requests.Count
        Dim texts As List(Of String) = EnterLicence("oE" & New String("A"c, 196))
        Assert.Equal(requests, LicenceService.LicenceService.Requests.Count)
        Assert.Equal({ResourceStrings.GetStringResource29()}, texts)
        Assert.False(File.Exists(LicenceFile))
        Assert.False(LicenseValidator.IsCurrentLicenseValid())
    End Sub

    <Fact>
    Public Sub KeysBreakingARuleAreRefused()
        Assert.False(LicenseValidator.IsLicenseKeyValid(""))
        Assert.False(LicenseValidator.IsLicenseKeyValid("oE01" & New String("A"c, 100)))
        Assert.False(LicenseValidator.IsLicenseKeyValid("xy01" & New String("A"c, 194)))
        Assert.False(LicenseValidator.IsLicenseKeyValid("oE00" & New String("A"c, 194)))
    End Sub

End Class
