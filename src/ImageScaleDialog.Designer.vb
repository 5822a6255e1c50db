<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class ImageScaleDialog
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageScaleDialog))
        Me.RadioButtonPercentage = New System.Windows.Forms.RadioButton
        Me.RadioButtonAbsolute = New System.Windows.Forms.RadioButton
        Me.NumericUpDownPercentage = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxAspect = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboBoxResampling = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxResampling)
        Me.GroupBox2.Controls.Add(Me.Label9)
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
        'ComboBoxResampling
        '
        Me.ComboBoxResampling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxResampling.FormattingEnabled = True
        Me.ComboBoxResampling.Items.AddRange(New Object() {resources.GetString("ComboBoxResampling.Items"), resources.GetString("ComboBoxResampling.Items1"), resources.GetString("ComboBoxResampling.Items2"), resources.GetString("ComboBoxResampling.Items3")})
        resources.ApplyResources(Me.ComboBoxResampling, "ComboBoxResampling")
        Me.ComboBoxResampling.Name = "ComboBoxResampling"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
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
        'ImageScaleDialog
        '
        Me.AcceptButton = Me.ButtonOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImageScaleDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.NumericUpDownPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ComboBoxResampling As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
