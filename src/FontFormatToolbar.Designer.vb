<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontFormatToolbar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FontFormatToolbar))
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBoxAntiAlias = New System.Windows.Forms.CheckBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripFontCombo1 = New FontNameCombo
        Me.ToolStripFontSizeCombo1 = New FontSizeCombo
        Me.ToolStripButtonBold = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonItalics = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonUnderline = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        CType(Me.ToolStripFontCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CheckBoxAntiAlias
        '
        resources.ApplyResources(Me.CheckBoxAntiAlias, "CheckBoxAntiAlias")
        Me.CheckBoxAntiAlias.Name = "CheckBoxAntiAlias"
        Me.CheckBoxAntiAlias.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripFontCombo1, Me.ToolStripFontSizeCombo1, Me.ToolStripButtonBold, Me.ToolStripButtonItalics, Me.ToolStripButtonUnderline})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripFontCombo1
        '
        Me.ToolStripFontCombo1.DisplayMode = FontNameCombo.ComboDisplayMode.FontPreview
        Me.ToolStripFontCombo1.Name = "ToolStripFontCombo1"
        Me.ToolStripFontCombo1.SelectedFont = New System.Drawing.Font("Arial", 10.0!)
        resources.ApplyResources(Me.ToolStripFontCombo1, "ToolStripFontCombo1")
        '
        'ToolStripFontSizeCombo1
        '
        resources.ApplyResources(Me.ToolStripFontSizeCombo1, "ToolStripFontSizeCombo1")
        Me.ToolStripFontSizeCombo1.FontSize = 10.0!
        Me.ToolStripFontSizeCombo1.Name = "ToolStripFontSizeCombo1"
        '
        'ToolStripButtonBold
        '
        Me.ToolStripButtonBold.CheckOnClick = True
        Me.ToolStripButtonBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonBold.Image = ResourceStrings.GetBitmapResource14()
        resources.ApplyResources(Me.ToolStripButtonBold, "ToolStripButtonBold")
        Me.ToolStripButtonBold.Name = "ToolStripButtonBold"
        '
        'ToolStripButtonItalics
        '
        Me.ToolStripButtonItalics.CheckOnClick = True
        Me.ToolStripButtonItalics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonItalics.Image = ResourceStrings.GetBitmapResource15()
        Me.ToolStripButtonItalics.Name = "ToolStripButtonItalics"
        resources.ApplyResources(Me.ToolStripButtonItalics, "ToolStripButtonItalics")
        '
        'ToolStripButtonUnderline
        '
        Me.ToolStripButtonUnderline.CheckOnClick = True
        Me.ToolStripButtonUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonUnderline.Image = ResourceStrings.GetBitmapResource16()
        Me.ToolStripButtonUnderline.Name = "ToolStripButtonUnderline"
        resources.ApplyResources(Me.ToolStripButtonUnderline, "ToolStripButtonUnderline")
        '
        'FontFormatToolbar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CheckBoxAntiAlias)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "TSFontPanel"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.ToolStripFontCombo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAntiAlias As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripButtonUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonItalics As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripFontCombo1 As FontNameCombo
    Friend WithEvents ToolStripFontSizeCombo1 As FontSizeCombo
End Class
