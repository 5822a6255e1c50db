Public Class AboutDialog

    Public Sub New()
        InitializeComponent()

        Me.Text = ResourceStrings.GetStringResource01()
        ' ToString(3) keeps major.minor.build and drops the revision number.
        LabelInfo.Text = LabelInfo.Text.Replace("$Product", My.Application.Info.ProductName).Replace("$Version", My.Application.Info.Version.ToString(3)).Replace("$Copyright", My.Application.Info.Copyright)
        LabelInfo.Font = New Font(LabelInfo.Font, FontStyle.Bold)
        LabelCopyright.Text = LabelCopyright.Text.Replace("$Product", My.Application.Info.ProductName).Replace("$Version", My.Application.Info.Version.ToString(3)).Replace("$Copyright", My.Application.Info.Copyright)
    End Sub

End Class
