Imports Microsoft.Win32
Imports System.IO

Public Class LicenceDialog

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LinkLabel1.Left = Me.Label1.Right
        Me.LinkLabel1.Top = Me.Label1.Bottom - Me.LinkLabel1.Height

    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim licence As String = Me.TextBox1.Text

        If (licence.Length > 10 AndAlso licence.Length < 20) Then
            licence = licence.Trim
            Me.Cursor = Cursors.WaitCursor
            Try
                Try
                    Dim objRequest As New LicenceRequest.LicenceRequest
                    licence = objRequest.GeneratateLicence(licence, My.Computer.Name)
                Catch ex As Exception
                    Try
                        Dim objRequest As New LicenceRequest.LicenceRequest
                        objRequest.Url = "http://licence.devexpress.com/LicenceRequest.asmx"
                        licence = objRequest.GeneratateLicence(licence, My.Computer.Name)
                    Catch ex2 As Exception
                        Dim objRequest As New LicenceRequest.LicenceRequest
                        objRequest.Url = "http://www.devexpress.com/LicenceRequest.asmx"
                        licence = objRequest.GeneratateLicence(licence, My.Computer.Name)
                    End Try
                End Try
            Catch exne As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show(Me, ResourceStrings.GetStringResource35(), ResourceStrings.GetStringResource36(), MessageBoxButtons.OK)
                Return
            End Try
            Me.Cursor = Cursors.Default
        End If
        LicenseValidator.SetLicenseKey(licence)
        Dim commonAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If (Not (commonAppData.EndsWith("\") = True)) Then
            commonAppData = commonAppData + "\"
        End If
        commonAppData = (commonAppData + g_AppSettingsDirectory)
        If LicenseValidator.IsCurrentLicenseValid() Then
            Try
                If (Not (Directory.Exists(commonAppData)) = True) Then
                    Directory.CreateDirectory(commonAppData)
                End If
                Dim LicenceFile As FileStream = New FileStream((commonAppData + "\Licence.lic"), FileMode.Create, FileAccess.Write)
                Dim LicenceWriter As StreamWriter = New StreamWriter(LicenceFile)
                LicenceWriter.Write(licence)
                LicenceWriter.Close()
                LicenceWriter.Dispose()
                LicenceFile.Close()
                LicenceFile.Dispose()
            Catch
                MessageBox.Show(Me, ResourceStrings.GetStringResource37(), ResourceStrings.GetStringResource38(), MessageBoxButtons.OK)
                Return
            End Try
            MessageBox.Show(Me, ResourceStrings.GetStringResource31(), ResourceStrings.GetStringResource32(), MessageBoxButtons.OK)
            Me.Close()
        Else
            MessageBox.Show(Me, ResourceStrings.GetStringResource29(), ResourceStrings.GetStringResource30(), MessageBoxButtons.OK)
            Try
                If File.Exists((commonAppData + "\Licence.lic")) Then
                    File.Delete((commonAppData + "\Licence.lic"))
                End If
            Catch
                MessageBox.Show(Me, ResourceStrings.GetStringResource33(), ResourceStrings.GetStringResource34(), MessageBoxButtons.OK)
            End Try
        End If
        GC.Collect()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.telsaren.com/order/buy.aspx?depth=(telsarenfpsoft)")
    End Sub

End Class
