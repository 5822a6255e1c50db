<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CanvasSizeDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CanvasSizeDialog))
        Me.RadioButtonPercentage = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAbsolute = New System.Windows.Forms.RadioButton()
        Me.NumericUpDownPercentage = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxAspect = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxAnchor = New System.Windows.Forms.ComboBox()
        Me.AnchorControl1 = New AnchorControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxAnchor)
        Me.GroupBox1.Controls.Add(Me.AnchorControl1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ComboBoxAnchor
        '
        Me.ComboBoxAnchor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAnchor.FormattingEnabled = True
        Me.ComboBoxAnchor.Items.AddRange(New Object() {resources.GetString("ComboBoxAnchor.Items"), resources.GetString("ComboBoxAnchor.Items1"), resources.GetString("ComboBoxAnchor.Items2"), resources.GetString("ComboBoxAnchor.Items3"), resources.GetString("ComboBoxAnchor.Items4"), resources.GetString("ComboBoxAnchor.Items5"), resources.GetString("ComboBoxAnchor.Items6"), resources.GetString("ComboBoxAnchor.Items7"), resources.GetString("ComboBoxAnchor.Items8")})
        resources.ApplyResources(Me.ComboBoxAnchor, "ComboBoxAnchor")
        Me.ComboBoxAnchor.Name = "ComboBoxAnchor"
        '
        'AnchorControl1
        '
        resources.ApplyResources(Me.AnchorControl1, "AnchorControl1")
        Me.AnchorControl1.Name = "AnchorControl1"
        Me.AnchorControl1.setAlignment(System.Drawing.ContentAlignment.MiddleCenter)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButtonPercentage)
        Me.GroupBox2.Controls.Add(Me.RadioButtonAbsolute)
        Me.GroupBox2.Controls.Add(Me.NumericUpDownPercentage)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAspect)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.NumericUpDownHeight)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.NumericUpDownWidth)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'CanvasSizeDialog
        '
        Me.AcceptButton = Me.ButtonOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CanvasSizeDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadioButtonPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAbsolute As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownPercentage As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxAspect As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ComboBoxAnchor As System.Windows.Forms.ComboBox
    Friend WithEvents AnchorControl1 As AnchorControl
End Class
