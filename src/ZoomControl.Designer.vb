<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZoomControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZoomControl))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonDecrease = New System.Windows.Forms.ToolStripButton
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButtonIncrease = New System.Windows.Forms.ToolStripButton
        Me.CheckBoxAntiAlias = New System.Windows.Forms.CheckBox
        Me.CheckBoxDropShadow = New System.Windows.Forms.CheckBox
        Me.ToolStrip1.SuspendLayout()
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
        Me.ToolStripButtonDecrease.Image = ResourceStrings.GetBitmapResource17()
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
        Me.ToolStripButtonIncrease.Image = ResourceStrings.GetBitmapResource01()
        Me.ToolStripButtonIncrease.Name = "ToolStripButtonIncrease"
        resources.ApplyResources(Me.ToolStripButtonIncrease, "ToolStripButtonIncrease")
        '
        'CheckBoxAntiAlias
        '
        resources.ApplyResources(Me.CheckBoxAntiAlias, "CheckBoxAntiAlias")
        Me.CheckBoxAntiAlias.Name = "CheckBoxAntiAlias"
        Me.CheckBoxAntiAlias.UseVisualStyleBackColor = True
        '
        'CheckBoxDropShadow
        '
        resources.ApplyResources(Me.CheckBoxDropShadow, "CheckBoxDropShadow")
        Me.CheckBoxDropShadow.Name = "CheckBoxDropShadow"
        Me.CheckBoxDropShadow.UseVisualStyleBackColor = True
        '
        'ZoomControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CheckBoxDropShadow)
        Me.Controls.Add(Me.CheckBoxAntiAlias)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ZoomControl"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonDecrease As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButtonIncrease As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckBoxAntiAlias As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDropShadow As System.Windows.Forms.CheckBox
End Class
