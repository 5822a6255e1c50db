<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageResizeDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageResizeDialog))
        Me.RadioButtonPercentage = New System.Windows.Forms.RadioButton
        Me.RadioButtonAbsolute = New System.Windows.Forms.RadioButton
        Me.NumericUpDownPercentage = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxAspect = New System.Windows.Forms.CheckBox
        Me.PercentageLabel = New System.Windows.Forms.Label
        Me.AbsoluteLabel = New System.Windows.Forms.Label
        Me.AspectLabel = New System.Windows.Forms.Label
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown
        Me.WidthLabel = New System.Windows.Forms.Label
        Me.HeightLabel = New System.Windows.Forms.Label
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.ModeGroupBox = New System.Windows.Forms.GroupBox
        Me.AnchorComboBox = New System.Windows.Forms.ComboBox
        Me.AnchorPicker = New AnchorControl
        Me.SizeGroupBox = New System.Windows.Forms.GroupBox
        Me.DismissButton = New System.Windows.Forms.Button
        Me.ConfirmButton = New System.Windows.Forms.Button
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModeGroupBox.SuspendLayout()
        Me.SizeGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButtonPercentage
        '
        resources.ApplyResources(Me.RadioButtonPercentage, "RadioButtonPercentage")
        Me.RadioButtonPercentage.Checked = True
        Me.RadioButtonPercentage.Name = "RadioButtonPercentage"
        Me.RadioButtonPercentage.TabStop = True
        Me.RadioButtonPercentage.UseVisualStyleBackColor = True
        '
        'RadioButtonAbsolute
        '
        resources.ApplyResources(Me.RadioButtonAbsolute, "RadioButtonAbsolute")
        Me.RadioButtonAbsolute.Name = "RadioButtonAbsolute"
        Me.RadioButtonAbsolute.UseVisualStyleBackColor = True
        '
        'NumericUpDownPercentage
        '
        resources.ApplyResources(Me.NumericUpDownPercentage, "NumericUpDownPercentage")
        Me.NumericUpDownPercentage.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDownPercentage.Name = "NumericUpDownPercentage"
        Me.NumericUpDownPercentage.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'CheckBoxAspect
        '
        resources.ApplyResources(Me.CheckBoxAspect, "CheckBoxAspect")
        Me.CheckBoxAspect.Name = "CheckBoxAspect"
        Me.CheckBoxAspect.UseVisualStyleBackColor = True
        '
        'PercentageLabel
        '
        resources.ApplyResources(Me.PercentageLabel, "Label1")
        Me.PercentageLabel.Name = "Label1"
        '
        'AbsoluteLabel
        '
        resources.ApplyResources(Me.AbsoluteLabel, "Label2")
        Me.AbsoluteLabel.Name = "Label2"
        '
        'AspectLabel
        '
        resources.ApplyResources(Me.AspectLabel, "Label4")
        Me.AspectLabel.Name = "Label4"
        '
        'NumericUpDownWidth
        '
        resources.ApplyResources(Me.NumericUpDownWidth, "NumericUpDownWidth")
        Me.NumericUpDownWidth.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDownWidth.Name = "NumericUpDownWidth"
        Me.NumericUpDownWidth.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NumericUpDownHeight
        '
        resources.ApplyResources(Me.NumericUpDownHeight, "NumericUpDownHeight")
        Me.NumericUpDownHeight.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDownHeight.Name = "NumericUpDownHeight"
        Me.NumericUpDownHeight.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'WidthLabel
        '
        resources.ApplyResources(Me.WidthLabel, "Label5")
        Me.WidthLabel.Name = "Label5"
        '
        'HeightLabel
        '
        resources.ApplyResources(Me.HeightLabel, "Label6")
        Me.HeightLabel.Name = "Label6"
        '
        'UnitLabel
        '
        resources.ApplyResources(Me.UnitLabel, "Label7")
        Me.UnitLabel.Name = "Label7"
        '
        'ModeGroupBox
        '
        Me.ModeGroupBox.Controls.Add(Me.AnchorComboBox)
        Me.ModeGroupBox.Controls.Add(Me.AnchorPicker)
        resources.ApplyResources(Me.ModeGroupBox, "GroupBox1")
        Me.ModeGroupBox.Name = "GroupBox1"
        Me.ModeGroupBox.TabStop = False
        '
        'AnchorComboBox
        '
        Me.AnchorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AnchorComboBox.FormattingEnabled = True
        Me.AnchorComboBox.Items.AddRange(New Object() {resources.GetString("ComboBoxAnchor.Items"), resources.GetString("ComboBoxAnchor.Items1"), resources.GetString("ComboBoxAnchor.Items2"), resources.GetString("ComboBoxAnchor.Items3"), resources.GetString("ComboBoxAnchor.Items4"), resources.GetString("ComboBoxAnchor.Items5"), resources.GetString("ComboBoxAnchor.Items6"), resources.GetString("ComboBoxAnchor.Items7"), resources.GetString("ComboBoxAnchor.Items8")})
        resources.ApplyResources(Me.AnchorComboBox, "ComboBoxAnchor")
        Me.AnchorComboBox.Name = "ComboBoxAnchor"
        '
        'AnchorPicker
        '
        resources.ApplyResources(Me.AnchorPicker, "AnchorControl1")
        Me.AnchorPicker.Name = "AnchorControl1"
        Me.AnchorPicker.setAlignment(System.Drawing.ContentAlignment.MiddleCenter)
        '
        'SizeGroupBox
        '
        Me.SizeGroupBox.Controls.Add(Me.RadioButtonPercentage)
        Me.SizeGroupBox.Controls.Add(Me.RadioButtonAbsolute)
        Me.SizeGroupBox.Controls.Add(Me.NumericUpDownPercentage)
        Me.SizeGroupBox.Controls.Add(Me.UnitLabel)
        Me.SizeGroupBox.Controls.Add(Me.CheckBoxAspect)
        Me.SizeGroupBox.Controls.Add(Me.HeightLabel)
        Me.SizeGroupBox.Controls.Add(Me.PercentageLabel)
        Me.SizeGroupBox.Controls.Add(Me.WidthLabel)
        Me.SizeGroupBox.Controls.Add(Me.AbsoluteLabel)
        Me.SizeGroupBox.Controls.Add(Me.NumericUpDownHeight)
        Me.SizeGroupBox.Controls.Add(Me.AspectLabel)
        Me.SizeGroupBox.Controls.Add(Me.NumericUpDownWidth)
        resources.ApplyResources(Me.SizeGroupBox, "GroupBox2")
        Me.SizeGroupBox.Name = "GroupBox2"
        Me.SizeGroupBox.TabStop = False
        '
        'DismissButton
        '
        resources.ApplyResources(Me.DismissButton, "ButtonCancel")
        Me.DismissButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DismissButton.Name = "ButtonCancel"
        Me.DismissButton.UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        resources.ApplyResources(Me.ConfirmButton, "ButtonOK")
        Me.ConfirmButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ConfirmButton.Name = "ButtonOK"
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'ImageResizeDialog
        '
        Me.AcceptButton = Me.ConfirmButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.DismissButton
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.DismissButton)
        Me.Controls.Add(Me.SizeGroupBox)
        Me.Controls.Add(Me.ModeGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPhotoResizer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModeGroupBox.ResumeLayout(False)
        Me.SizeGroupBox.ResumeLayout(False)
        Me.SizeGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadioButtonPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAbsolute As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownPercentage As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxAspect As System.Windows.Forms.CheckBox
    Friend WithEvents PercentageLabel As System.Windows.Forms.Label
    Friend WithEvents AbsoluteLabel As System.Windows.Forms.Label
    Friend WithEvents AspectLabel As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents HeightLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents ModeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SizeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DismissButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents AnchorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AnchorPicker As AnchorControl
End Class
