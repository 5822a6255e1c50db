<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapeToolPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShapeToolPanel))
        Me.SizeLabel = New System.Windows.Forms.Label
        Me.SizeToolStrip = New System.Windows.Forms.ToolStrip
        Me.DecreaseButton = New System.Windows.Forms.ToolStripButton
        Me.SizeComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.IncreaseButton = New System.Windows.Forms.ToolStripButton
        Me.AntiAliasCheckBox = New System.Windows.Forms.CheckBox
        Me.ShapeToolStrip = New System.Windows.Forms.ToolStrip
        Me.RectangleButton = New System.Windows.Forms.ToolStripButton
        Me.RoundedRectangleButton = New System.Windows.Forms.ToolStripButton
        Me.CircleButton = New System.Windows.Forms.ToolStripButton
        Me.ArrowButton = New System.Windows.Forms.ToolStripButton
        Me.FilledRectangleButton = New System.Windows.Forms.ToolStripButton
        Me.FilledRoundedRectangleButton = New System.Windows.Forms.ToolStripButton
        Me.FilledCircleButton = New System.Windows.Forms.ToolStripButton
        Me.ShapeGroupBox = New System.Windows.Forms.GroupBox
        Me.DropShadowCheckBox = New System.Windows.Forms.CheckBox
        Me.SizeToolStrip.SuspendLayout()
        Me.ShapeToolStrip.SuspendLayout()
        Me.ShapeGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SizeLabel
        '
        resources.ApplyResources(Me.SizeLabel, "Label1")
        Me.SizeLabel.Name = "Label1"
        '
        'SizeToolStrip
        '
        resources.ApplyResources(Me.SizeToolStrip, "ToolStrip1")
        Me.SizeToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.SizeToolStrip.CanOverflow = False
        Me.SizeToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SizeToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DecreaseButton, Me.SizeComboBox, Me.IncreaseButton})
        Me.SizeToolStrip.Name = "ToolStrip1"
        '
        'DecreaseButton
        '
        Me.DecreaseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DecreaseButton.Image = ResourceStrings.GetBitmapResource17()
        Me.DecreaseButton.Name = "ToolStripButtonDecrease"
        resources.ApplyResources(Me.DecreaseButton, "ToolStripButtonDecrease")
        '
        'SizeComboBox
        '
        resources.ApplyResources(Me.SizeComboBox, "ToolStripComboBox1")
        Me.SizeComboBox.DropDownWidth = 70
        Me.SizeComboBox.Name = "ToolStripComboBox1"
        '
        'IncreaseButton
        '
        Me.IncreaseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IncreaseButton.Image = ResourceStrings.GetBitmapResource01()
        Me.IncreaseButton.Name = "ToolStripButtonIncrease"
        resources.ApplyResources(Me.IncreaseButton, "ToolStripButtonIncrease")
        '
        'AntiAliasCheckBox
        '
        resources.ApplyResources(Me.AntiAliasCheckBox, "CheckBoxAntiAlias")
        Me.AntiAliasCheckBox.Name = "CheckBoxAntiAlias"
        Me.AntiAliasCheckBox.UseVisualStyleBackColor = True
        '
        'ShapeToolStrip
        '
        resources.ApplyResources(Me.ShapeToolStrip, "ToolStrip2")
        Me.ShapeToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ShapeToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RectangleButton, Me.RoundedRectangleButton, Me.CircleButton, Me.ArrowButton, Me.FilledRectangleButton, Me.FilledRoundedRectangleButton, Me.FilledCircleButton})
        Me.ShapeToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ShapeToolStrip.Name = "ToolStrip2"
        '
        'RectangleButton
        '
        resources.ApplyResources(Me.RectangleButton, "ToolStripButtonRectangle")
        Me.RectangleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RectangleButton.Image = ResourceStrings.GetBitmapResource27()
        Me.RectangleButton.Name = "ToolStripButtonRectangle"
        '
        'RoundedRectangleButton
        '
        resources.ApplyResources(Me.RoundedRectangleButton, "ToolStripButtonRoundedRectangle")
        Me.RoundedRectangleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RoundedRectangleButton.Image = ResourceStrings.GetBitmapResource28()
        Me.RoundedRectangleButton.Name = "ToolStripButtonRoundedRectangle"
        '
        'CircleButton
        '
        resources.ApplyResources(Me.CircleButton, "ToolStripButtonCircle")
        Me.CircleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CircleButton.Image = ResourceStrings.GetBitmapResource23()
        Me.CircleButton.Name = "ToolStripButtonCircle"
        '
        'ArrowButton
        '
        resources.ApplyResources(Me.ArrowButton, "ToolStripButtonArrow")
        Me.ArrowButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ArrowButton.Image = ResourceStrings.GetBitmapResource22()
        Me.ArrowButton.Name = "ToolStripButtonArrow"
        '
        'FilledRectangleButton
        '
        resources.ApplyResources(Me.FilledRectangleButton, "ToolStripButtonFilledRectangle")
        Me.FilledRectangleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilledRectangleButton.Image = ResourceStrings.GetBitmapResource25()
        Me.FilledRectangleButton.Name = "ToolStripButtonFilledRectangle"
        '
        'FilledRoundedRectangleButton
        '
        resources.ApplyResources(Me.FilledRoundedRectangleButton, "ToolStripButtonFilledRoundedRectangle")
        Me.FilledRoundedRectangleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilledRoundedRectangleButton.Image = ResourceStrings.GetBitmapResource26()
        Me.FilledRoundedRectangleButton.Name = "ToolStripButtonFilledRoundedRectangle"
        '
        'FilledCircleButton
        '
        resources.ApplyResources(Me.FilledCircleButton, "ToolStripButtonFilledCircle")
        Me.FilledCircleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilledCircleButton.Image = ResourceStrings.GetBitmapResource24()
        Me.FilledCircleButton.Name = "ToolStripButtonFilledCircle"
        '
        'ShapeGroupBox
        '
        Me.ShapeGroupBox.Controls.Add(Me.ShapeToolStrip)
        resources.ApplyResources(Me.ShapeGroupBox, "GroupBox1")
        Me.ShapeGroupBox.Name = "GroupBox1"
        Me.ShapeGroupBox.TabStop = False
        '
        'DropShadowCheckBox
        '
        resources.ApplyResources(Me.DropShadowCheckBox, "CheckBoxDropShadow")
        Me.DropShadowCheckBox.Name = "CheckBoxDropShadow"
        Me.DropShadowCheckBox.UseVisualStyleBackColor = True
        '
        'ShapeToolPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.DropShadowCheckBox)
        Me.Controls.Add(Me.ShapeGroupBox)
        Me.Controls.Add(Me.AntiAliasCheckBox)
        Me.Controls.Add(Me.SizeToolStrip)
        Me.Controls.Add(Me.SizeLabel)
        Me.Name = "UserControlDrawings"
        Me.SizeToolStrip.ResumeLayout(False)
        Me.SizeToolStrip.PerformLayout()
        Me.ShapeToolStrip.ResumeLayout(False)
        Me.ShapeToolStrip.PerformLayout()
        Me.ShapeGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents SizeToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents DecreaseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SizeComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents IncreaseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AntiAliasCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RectangleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilledRectangleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RoundedRectangleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilledRoundedRectangleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CircleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilledCircleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ArrowButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShapeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DropShadowCheckBox As System.Windows.Forms.CheckBox

End Class
