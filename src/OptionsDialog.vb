''' <summary>
''' Edits the capture hotkey and the output destination. Load fills the controls from My.Settings
''' and AppIcons, and OK writes them back and saves.
''' </summary>
Public Class OptionsDialog

    Private Sub OptionsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list starts with one entry read from the resources, then adds 0 to 9, F1 to F12 and
        ' capital A to Z. The ranges are inclusive, and &H41 to &H5A are the Unicode code points
        ' of A to Z.
        Me.ComboBoxCaptureKey.Items.Add(ResourceStringReader.LookupString(517480706))
        For i As Integer = 0 To 9
            Me.ComboBoxCaptureKey.Items.Add(CStr(i))
        Next
        For i As Integer = 1 To 12
            Me.ComboBoxCaptureKey.Items.Add("F" + i.ToString())
        Next
        For i As Integer = &H41 To &H5A
            Me.ComboBoxCaptureKey.Items.Add([Char].ConvertFromUtf32(i))
        Next

        ' The formats in the order of the Select in Load and OK.
        For Each format As String In AppIcons.SaveImageFormats
            ComboBoxDestinationImageFormat.Items.Add(format)
        Next
        ' This default stays in place whenever the stored format text matches none of the cases in
        ' the later Select.
        ComboBoxDestinationImageFormat.SelectedIndex = 5

        ' Each modifier is a separate flag bit in Keys, so a bitwise And against it is nonzero
        ' exactly when that modifier is part of the stored hotkey.
        Me.CheckBoxCaptureKeyAlt.Checked = ((My.Settings.HotKey And Keys.Alt) <> 0)
        Me.CheckBoxCaptureKeyCtrl.Checked = ((My.Settings.HotKey And Keys.Control) <> 0)
        Me.CheckBoxCaptureKeyShift.Checked = ((My.Settings.HotKey And Keys.Shift) <> 0)
        Dim captureKey As Keys = My.Settings.HotKey
        ' Subtracting a modifier changes only its own bit, because the subtraction happens only
        ' after the check shows that bit is set.
        If ((captureKey And Keys.Alt) <> Keys.None) Then
            ' Removing each modifier bit that is set leaves only the key code. For example, Control
            ' plus F5 becomes F5.
            captureKey -= Keys.Alt
        End If
        If ((captureKey And Keys.Control) <> Keys.None) Then
            captureKey -= Keys.Control
        End If
        If ((captureKey And Keys.Shift) <> Keys.None) Then
            captureKey -= Keys.Shift
        End If

        ' GetName turns the bare key code into its member name, for example Keys.F5 into "F5", so
        ' it can be compared with the text of the items.
        Dim selectedKey As String = System.Enum.GetName(GetType(Keys), captureKey)
        ' This looked-up prefix is removed here and added back in ButtonOk_Click for keys whose
        ' text starts with a digit. That keeps the item text and the Keys member name in step both
        ' ways.
        If selectedKey.StartsWith(ResourceStringReader.LookupString(517480748)) AndAlso selectedKey.Length > 1 Then
            selectedKey = selectedKey.Substring(1)
        End If

        ' The loop scans every item and selects the one whose text equals the key name. If no item
        ' matches, no selection is made here.
        For i As Integer = 0 To ComboBoxCaptureKey.Items.Count - 1
            If ComboBoxCaptureKey.Items(i) = selectedKey Then
                ComboBoxCaptureKey.SelectedIndex = i
            End If
        Next i


        ' Case Else covers ImageEditor and any other mode, which matches the final Else in
        ' ButtonOk_Click.
        Select Case AppIcons.OutputMode
            Case AppIcons.ImageOutputModeType.Clipboard
                RadioButtonDestinationClipboard.Checked = True
            Case AppIcons.ImageOutputModeType.Email
                RadioButtonDestinationEmail.Checked = True
            Case AppIcons.ImageOutputModeType.Printer
                RadioButtonDestinationPrint.Checked = True
            Case AppIcons.ImageOutputModeType.SaveAs
                RadioButtonDestinationSaveAs.Checked = True
            Case AppIcons.ImageOutputModeType.SaveDirect
                RadioButtonDestinationSaveDirect.Checked = True
            Case Else
                RadioButtonDestinationEditor.Checked = True
        End Select

        TextBoxDestinationDirectory.Text = My.Settings.ImageOutputSaveDirectory
        TextBoxDestinationFilename.Text = My.Settings.ImageOutputSaveFilename

        ' This maps the stored format text to a list index and is the reverse of the Select in
        ' ButtonOk_Click. For example, "ico" selects index 7.
        Select Case My.Settings.ImageOutputSaveImageFormat
            Case "bmp"
                ComboBoxDestinationImageFormat.SelectedIndex = 0
            Case "png"
                ComboBoxDestinationImageFormat.SelectedIndex = 1
            Case "tiff"
                ComboBoxDestinationImageFormat.SelectedIndex = 2
            Case "gif"
                ComboBoxDestinationImageFormat.SelectedIndex = 3
            Case "jpg"
                ComboBoxDestinationImageFormat.SelectedIndex = 4
            Case "wmf"
                ComboBoxDestinationImageFormat.SelectedIndex = 5
            Case "emf"
                ComboBoxDestinationImageFormat.SelectedIndex = 6
            Case "ico"
                ComboBoxDestinationImageFormat.SelectedIndex = 7
        End Select

        ' Update the state of the file-related fields.
        RadioButtonDestinationSaveDirect_CheckedChanged(Nothing, Nothing)

    End Sub


    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Dim captureKeyString As String = Me.ComboBoxCaptureKey.Text
        ' When the key box is empty, the stored HotKey is left unchanged and registration is
        ' skipped. The destination settings below are still written.
        If Not String.IsNullOrEmpty(captureKeyString) Then
            ' A key that starts with a digit gets the same looked-up prefix that Load removes, so
            ' that Enum.Parse can find the Keys member. For example, "5" becomes that prefix
            ' followed by "5".
            If [Char].IsDigit(captureKeyString.Chars(0)) Then
                captureKeyString = ResourceStringReader.LookupString(517480748) + captureKeyString
            End If
            Dim key As Keys = DirectCast(System.Enum.Parse(GetType(Keys), captureKeyString), Keys)

            ' The modifiers are ORed onto the parsed key code. For example, F5 with Ctrl checked
            ' gives Keys.F5 Or Keys.Control, which Load splits apart again.
            If Me.CheckBoxCaptureKeyAlt.Checked Then
                key = key Or Keys.Alt
            End If
            If Me.CheckBoxCaptureKeyShift.Checked Then
                key = key Or Keys.Shift
            End If
            If Me.CheckBoxCaptureKeyCtrl.Checked Then
                key = key Or Keys.Control
            End If

            ' The new value is stored before RegisterHotKeys is called and is saved right after.
            My.Settings.HotKey = key
            AppIcons.RegisterHotKeys()
            My.Settings.Save()
        End If


        ' Only one of these radio buttons is expected to be checked, and the checks run in order.
        ' If none of the first five is checked, the mode falls to ImageEditor.
        If RadioButtonDestinationClipboard.Checked Then
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.Clipboard)
        ElseIf RadioButtonDestinationEmail.Checked Then
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.Email)
        ElseIf RadioButtonDestinationPrint.Checked Then
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.Printer)
        ElseIf RadioButtonDestinationSaveAs.Checked Then
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.SaveAs)
        ElseIf RadioButtonDestinationSaveDirect.Checked Then
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.SaveDirect)
        Else
            AppIcons.SetOutputMode(AppIcons.ImageOutputModeType.ImageEditor)
        End If

        ' The directory and filename are copied even when the file fields are disabled, so they
        ' persist across other output modes.
        My.Settings.ImageOutputSaveDirectory = TextBoxDestinationDirectory.Text
        My.Settings.ImageOutputSaveFilename = TextBoxDestinationFilename.Text

        ' An index of -1, meaning no selection, matches no case and leaves the stored format as it
        ' was.
        Select Case ComboBoxDestinationImageFormat.SelectedIndex
            Case 0
                My.Settings.ImageOutputSaveImageFormat = "bmp"
            Case 1
                My.Settings.ImageOutputSaveImageFormat = "png"
            Case 2
                My.Settings.ImageOutputSaveImageFormat = "tiff"
            Case 3
                My.Settings.ImageOutputSaveImageFormat = "gif"
            Case 4
                My.Settings.ImageOutputSaveImageFormat = "jpg"
            Case 5
                My.Settings.ImageOutputSaveImageFormat = "wmf"
            Case 6
                My.Settings.ImageOutputSaveImageFormat = "emf"
            Case 7
                My.Settings.ImageOutputSaveImageFormat = "ico"
        End Select

        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' This runs when the save-direct button becomes checked and also when it becomes unchecked. It
    ''' ignores sender and e, which is why Load can call it with Nothing to set the starting state.
    ''' </summary>
    Private Sub RadioButtonDestinationSaveDirect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDestinationSaveDirect.CheckedChanged
        Dim enableFile As Boolean = Me.RadioButtonDestinationSaveDirect.Checked
        TextBoxDestinationDirectory.Enabled = enableFile
        TextBoxDestinationFilename.Enabled = enableFile
        ComboBoxDestinationImageFormat.Enabled = enableFile
        ButtonDestinationDirectoryBrowse.Enabled = enableFile
        ButtonDestinationFilenameHelp.Enabled = enableFile
        LabelFilename.Enabled = enableFile
        LabelImageFormat.Enabled = enableFile
        LabelSaveDirectory.Enabled = enableFile
    End Sub

    ''' <summary>
    ''' The chosen folder reaches the text box only when the dialog returns OK, and it is stored
    ''' only when the user presses OK in this form.
    ''' </summary>
    Private Sub ButtonDestinationDirectoryBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDestinationDirectoryBrowse.Click
        Dim fbd As New FolderBrowserDialog()
        If fbd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            TextBoxDestinationDirectory.Text = fbd.SelectedPath
        End If
        fbd.Dispose()
    End Sub

    Private Sub ButtonDestinationFilenamehelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDestinationFilenameHelp.Click
        Dim message As String = ResourceStrings.GetStringResource54()
        ' The seven placeholder tokens are passed as format arguments 0 to 6 into the message read
        ' from the resources.
        MessageBox.Show(String.Format(message, "%yyyy%", "%MM%", "%dd%", "%HH%", "%mm%", "%ss%", "%sss%"), ResourceStrings.GetStringResource55(), MessageBoxButtons.OK)
    End Sub
End Class
