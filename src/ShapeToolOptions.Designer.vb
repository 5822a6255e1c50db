<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ShapeToolOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(ShapeToolOptions))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonDecrease = New System.Windows.Forms.ToolStripButton
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButtonIncrease = New System.Windows.Forms.ToolStripButton
        Me.CheckBoxAntiAlias = New System.Windows.Forms.CheckBox
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonRectangle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonRoundedRectangle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonCircle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonArrow = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonFilledRectangle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonFilledRoundedRectangle = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonFilledCircle = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBoxDropShadow = New System.Windows.Forms.CheckBox
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonDecrease, Me.ToolStripComboBox1, Me.ToolStripButtonIncrease})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButtonDecrease
        '
        Me.ToolStripButtonDecrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDecrease.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.ActionSmallLeft
        Me.ToolStripButtonDecrease.Name = "ToolStripButtonDecrease"
        resources.ApplyResources(Me.ToolStripButtonDecrease, "ToolStripButtonDecrease")
        '
        'ToolStripComboBox1
        '
        resources.ApplyResources(Me.ToolStripComboBox1, "ToolStripComboBox1")
        Me.ToolStripComboBox1.DropDownWidth = 70
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        '
        'ToolStripButtonIncrease
        '
        Me.ToolStripButtonIncrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonIncrease.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.ActionSmallRight
        Me.ToolStripButtonIncrease.Name = "ToolStripButtonIncrease"
        resources.ApplyResources(Me.ToolStripButtonIncrease, "ToolStripButtonIncrease")
        '
        'CheckBoxAntiAlias
        '
        resources.ApplyResources(Me.CheckBoxAntiAlias, "CheckBoxAntiAlias")
        Me.CheckBoxAntiAlias.Name = "CheckBoxAntiAlias"
        Me.CheckBoxAntiAlias.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonRectangle, Me.ToolStripButtonRoundedRectangle, Me.ToolStripButtonCircle, Me.ToolStripButtonArrow, Me.ToolStripButtonFilledRectangle, Me.ToolStripButtonFilledRoundedRectangle, Me.ToolStripButtonFilledCircle})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripButtonRectangle
        '
        resources.ApplyResources(Me.ToolStripButtonRectangle, "ToolStripButtonRectangle")
        Me.ToolStripButtonRectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRectangle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeRectangle
        Me.ToolStripButtonRectangle.Name = "ToolStripButtonRectangle"
        '
        'ToolStripButtonRoundedRectangle
        '
        resources.ApplyResources(Me.ToolStripButtonRoundedRectangle, "ToolStripButtonRoundedRectangle")
        Me.ToolStripButtonRoundedRectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRoundedRectangle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeRoundedRectangle
        Me.ToolStripButtonRoundedRectangle.Name = "ToolStripButtonRoundedRectangle"
        '
        'ToolStripButtonCircle
        '
        resources.ApplyResources(Me.ToolStripButtonCircle, "ToolStripButtonCircle")
        Me.ToolStripButtonCircle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCircle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeCircle
        Me.ToolStripButtonCircle.Name = "ToolStripButtonCircle"
        '
        'ToolStripButtonArrow
        '
        resources.ApplyResources(Me.ToolStripButtonArrow, "ToolStripButtonArrow")
        Me.ToolStripButtonArrow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonArrow.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeArrow
        Me.ToolStripButtonArrow.Name = "ToolStripButtonArrow"
        '
        'ToolStripButtonFilledRectangle
        '
        resources.ApplyResources(Me.ToolStripButtonFilledRectangle, "ToolStripButtonFilledRectangle")
        Me.ToolStripButtonFilledRectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFilledRectangle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeFilledRectangle
        Me.ToolStripButtonFilledRectangle.Name = "ToolStripButtonFilledRectangle"
        '
        'ToolStripButtonFilledRoundedRectangle
        '
        resources.ApplyResources(Me.ToolStripButtonFilledRoundedRectangle, "ToolStripButtonFilledRoundedRectangle")
        Me.ToolStripButtonFilledRoundedRectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFilledRoundedRectangle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeFilledRoundedRectangle
        Me.ToolStripButtonFilledRoundedRectangle.Name = "ToolStripButtonFilledRoundedRectangle"
        '
        'ToolStripButtonFilledCircle
        '
        resources.ApplyResources(Me.ToolStripButtonFilledCircle, "ToolStripButtonFilledCircle")
        Me.ToolStripButtonFilledCircle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFilledCircle.Image = Global.TelsaRen.PrintScreen.My.Resources.ImageResources.AutoShapeFilledCircle
        Me.ToolStripButtonFilledCircle.Name = "ToolStripButtonFilledCircle"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CheckBoxDropShadow
        '
        resources.ApplyResources(Me.CheckBoxDropShadow, "CheckBoxDropShadow")
        Me.CheckBoxDropShadow.Name = "CheckBoxDropShadow"
        Me.CheckBoxDropShadow.UseVisualStyleBackColor = True
        '
        'ShapeToolOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CheckBoxDropShadow)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBoxAntiAlias)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ShapeToolOptions"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonDecrease As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButtonIncrease As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckBoxAntiAlias As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonRectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFilledRectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRoundedRectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFilledRoundedRectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCircle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFilledCircle As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonArrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxDropShadow As System.Windows.Forms.CheckBox

End Class
