<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsDialog))
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBoxCaptureKey = New System.Windows.Forms.GroupBox
        Me.CheckBoxCaptureKeyShift = New System.Windows.Forms.CheckBox
        Me.CheckBoxCaptureKeyAlt = New System.Windows.Forms.CheckBox
        Me.CheckBoxCaptureKeyCtrl = New System.Windows.Forms.CheckBox
        Me.ComboBoxCaptureKey = New System.Windows.Forms.ComboBox
        Me.GroupBoxDestination = New System.Windows.Forms.GroupBox
        Me.ButtonDestinationFilenameHelp = New System.Windows.Forms.Button
        Me.ButtonDestinationDirectoryBrowse = New System.Windows.Forms.Button
        Me.LabelImageFormat = New System.Windows.Forms.Label
        Me.ComboBoxDestinationImageFormat = New System.Windows.Forms.ComboBox
        Me.TextBoxDestinationFilename = New System.Windows.Forms.TextBox
        Me.TextBoxDestinationDirectory = New System.Windows.Forms.TextBox
        Me.LabelFilename = New System.Windows.Forms.Label
        Me.LabelSaveDirectory = New System.Windows.Forms.Label
        Me.RadioButtonDestinationSaveDirect = New System.Windows.Forms.RadioButton
        Me.RadioButtonDestinationSaveAs = New System.Windows.Forms.RadioButton
        Me.RadioButtonDestinationPrint = New System.Windows.Forms.RadioButton
        Me.RadioButtonDestinationClipboard = New System.Windows.Forms.RadioButton
        Me.RadioButtonDestinationEmail = New System.Windows.Forms.RadioButton
        Me.RadioButtonDestinationEditor = New System.Windows.Forms.RadioButton
        Me.GroupBoxCaptureKey.SuspendLayout()
        Me.GroupBoxDestination.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOk
        '
        resources.ApplyResources(Me.ButtonOk, "ButtonOK")
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Name = "ButtonOK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBoxCaptureKey
        '
        Me.GroupBoxCaptureKey.Controls.Add(Me.CheckBoxCaptureKeyShift)
        Me.GroupBoxCaptureKey.Controls.Add(Me.CheckBoxCaptureKeyAlt)
        Me.GroupBoxCaptureKey.Controls.Add(Me.CheckBoxCaptureKeyCtrl)
        Me.GroupBoxCaptureKey.Controls.Add(Me.ComboBoxCaptureKey)
        resources.ApplyResources(Me.GroupBoxCaptureKey, "GroupBox1")
        Me.GroupBoxCaptureKey.Name = "GroupBox1"
        Me.GroupBoxCaptureKey.TabStop = False
        '
        'CheckBoxCaptureKeyShift
        '
        resources.ApplyResources(Me.CheckBoxCaptureKeyShift, "CheckBoxCaptureKeyShift")
        Me.CheckBoxCaptureKeyShift.Name = "CheckBoxCaptureKeyShift"
        Me.CheckBoxCaptureKeyShift.UseVisualStyleBackColor = True
        '
        'CheckBoxCaptureKeyAlt
        '
        resources.ApplyResources(Me.CheckBoxCaptureKeyAlt, "CheckBoxCaptureKeyAlt")
        Me.CheckBoxCaptureKeyAlt.Name = "CheckBoxCaptureKeyAlt"
        Me.CheckBoxCaptureKeyAlt.UseVisualStyleBackColor = True
        '
        'CheckBoxCaptureKeyCtrl
        '
        resources.ApplyResources(Me.CheckBoxCaptureKeyCtrl, "CheckBoxCaptureKeyCtrl")
        Me.CheckBoxCaptureKeyCtrl.Name = "CheckBoxCaptureKeyCtrl"
        Me.CheckBoxCaptureKeyCtrl.UseVisualStyleBackColor = True
        '
        'ComboBoxCaptureKey
        '
        Me.ComboBoxCaptureKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCaptureKey.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxCaptureKey, "ComboBoxCaptureKey")
        Me.ComboBoxCaptureKey.Name = "ComboBoxCaptureKey"
        '
        'GroupBoxDestination
        '
        Me.GroupBoxDestination.Controls.Add(Me.ButtonDestinationFilenameHelp)
        Me.GroupBoxDestination.Controls.Add(Me.ButtonDestinationDirectoryBrowse)
        Me.GroupBoxDestination.Controls.Add(Me.LabelImageFormat)
        Me.GroupBoxDestination.Controls.Add(Me.ComboBoxDestinationImageFormat)
        Me.GroupBoxDestination.Controls.Add(Me.TextBoxDestinationFilename)
        Me.GroupBoxDestination.Controls.Add(Me.TextBoxDestinationDirectory)
        Me.GroupBoxDestination.Controls.Add(Me.LabelFilename)
        Me.GroupBoxDestination.Controls.Add(Me.LabelSaveDirectory)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationSaveDirect)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationSaveAs)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationPrint)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationClipboard)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationEmail)
        Me.GroupBoxDestination.Controls.Add(Me.RadioButtonDestinationEditor)
        resources.ApplyResources(Me.GroupBoxDestination, "GroupBox2")
        Me.GroupBoxDestination.Name = "GroupBox2"
        Me.GroupBoxDestination.TabStop = False
        '
        'ButtonDestinationFilenameHelp
        '
        resources.ApplyResources(Me.ButtonDestinationFilenameHelp, "ButtonDestinationFilenameHelp")
        Me.ButtonDestinationFilenameHelp.Name = "ButtonDestinationFilenameHelp"
        Me.ButtonDestinationFilenameHelp.UseVisualStyleBackColor = True
        '
        'ButtonDestinationDirectoryBrowse
        '
        resources.ApplyResources(Me.ButtonDestinationDirectoryBrowse, "ButtonDestinationDirectoryBrowse")
        Me.ButtonDestinationDirectoryBrowse.Name = "ButtonDestinationDirectoryBrowse"
        Me.ButtonDestinationDirectoryBrowse.UseVisualStyleBackColor = True
        '
        'LabelImageFormat
        '
        resources.ApplyResources(Me.LabelImageFormat, "LabelImageFormat")
        Me.LabelImageFormat.Name = "LabelImageFormat"
        '
        'ComboBoxDestinationImageFormat
        '
        Me.ComboBoxDestinationImageFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDestinationImageFormat.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxDestinationImageFormat, "ComboBoxDestinationImageFormat")
        Me.ComboBoxDestinationImageFormat.Name = "ComboBoxDestinationImageFormat"
        '
        'TextBoxDestinationFilename
        '
        resources.ApplyResources(Me.TextBoxDestinationFilename, "TextBoxDestinationFilename")
        Me.TextBoxDestinationFilename.Name = "TextBoxDestinationFilename"
        '
        'TextBoxDestinationDirectory
        '
        resources.ApplyResources(Me.TextBoxDestinationDirectory, "TextBoxDestinationDirectory")
        Me.TextBoxDestinationDirectory.Name = "TextBoxDestinationDirectory"
        '
        'LabelFilename
        '
        resources.ApplyResources(Me.LabelFilename, "LabelFilename")
        Me.LabelFilename.Name = "LabelFilename"
        '
        'LabelSaveDirectory
        '
        resources.ApplyResources(Me.LabelSaveDirectory, "LabelSaveDirectory")
        Me.LabelSaveDirectory.Name = "LabelSaveDirectory"
        '
        'RadioButtonDestinationSaveDirect
        '
        resources.ApplyResources(Me.RadioButtonDestinationSaveDirect, "RadioButtonDestinationSaveDirect")
        Me.RadioButtonDestinationSaveDirect.Name = "RadioButtonDestinationSaveDirect"
        Me.RadioButtonDestinationSaveDirect.TabStop = True
        Me.RadioButtonDestinationSaveDirect.UseVisualStyleBackColor = True
        '
        'RadioButtonDestinationSaveAs
        '
        resources.ApplyResources(Me.RadioButtonDestinationSaveAs, "RadioButtonDestinationSaveAs")
        Me.RadioButtonDestinationSaveAs.Name = "RadioButtonDestinationSaveAs"
        Me.RadioButtonDestinationSaveAs.TabStop = True
        Me.RadioButtonDestinationSaveAs.UseVisualStyleBackColor = True
        '
        'RadioButtonDestinationPrint
        '
        resources.ApplyResources(Me.RadioButtonDestinationPrint, "RadioButtonDestinationPrint")
        Me.RadioButtonDestinationPrint.Name = "RadioButtonDestinationPrint"
        Me.RadioButtonDestinationPrint.TabStop = True
        Me.RadioButtonDestinationPrint.UseVisualStyleBackColor = True
        '
        'RadioButtonDestinationClipboard
        '
        resources.ApplyResources(Me.RadioButtonDestinationClipboard, "RadioButtonDestinationClipboard")
        Me.RadioButtonDestinationClipboard.Name = "RadioButtonDestinationClipboard"
        Me.RadioButtonDestinationClipboard.TabStop = True
        Me.RadioButtonDestinationClipboard.UseVisualStyleBackColor = True
        '
        'RadioButtonDestinationEmail
        '
        resources.ApplyResources(Me.RadioButtonDestinationEmail, "RadioButtonDestinationEmail")
        Me.RadioButtonDestinationEmail.Name = "RadioButtonDestinationEmail"
        Me.RadioButtonDestinationEmail.TabStop = True
        Me.RadioButtonDestinationEmail.UseVisualStyleBackColor = True
        '
        'RadioButtonDestinationEditor
        '
        resources.ApplyResources(Me.RadioButtonDestinationEditor, "RadioButtonDestinationEditor")
        Me.RadioButtonDestinationEditor.Name = "RadioButtonDestinationEditor"
        Me.RadioButtonDestinationEditor.TabStop = True
        Me.RadioButtonDestinationEditor.UseVisualStyleBackColor = True
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.ButtonOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.GroupBoxDestination)
        Me.Controls.Add(Me.GroupBoxCaptureKey)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.GroupBoxCaptureKey.ResumeLayout(False)
        Me.GroupBoxCaptureKey.PerformLayout()
        Me.GroupBoxDestination.ResumeLayout(False)
        Me.GroupBoxDestination.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBoxCaptureKey As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDestination As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDestinationPrint As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDestinationClipboard As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDestinationEmail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDestinationEditor As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDestinationSaveAs As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDestinationSaveDirect As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxCaptureKeyShift As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCaptureKeyAlt As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCaptureKeyCtrl As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxCaptureKey As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxDestinationImageFormat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxDestinationFilename As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDestinationDirectory As System.Windows.Forms.TextBox
    Friend WithEvents LabelFilename As System.Windows.Forms.Label
    Friend WithEvents LabelSaveDirectory As System.Windows.Forms.Label
    Friend WithEvents LabelImageFormat As System.Windows.Forms.Label
    Friend WithEvents ButtonDestinationFilenameHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonDestinationDirectoryBrowse As System.Windows.Forms.Button
End Class
