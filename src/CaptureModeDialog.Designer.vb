<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptureModeDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CaptureModeDialog))
        Me.CheckBoxIncludeCursor = New System.Windows.Forms.CheckBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.CheckButtonFullScreen = New CaptureModeButton
        Me.CheckButtonActiveWindow = New CaptureModeButton
        Me.CheckButtonWindow = New CaptureModeButton
        Me.CheckButtonRegion = New CaptureModeButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GuiManager1 = New AeroGlassExtender
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GuiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBoxIncludeCursor
        '
        resources.ApplyResources(Me.CheckBoxIncludeCursor, "CheckBoxIncludeCursor")
        Me.CheckBoxIncludeCursor.Name = "CheckBoxIncludeCursor"
        Me.CheckBoxIncludeCursor.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckButtonFullScreen)
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckButtonActiveWindow)
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckButtonWindow)
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckButtonRegion)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'CheckButtonFullScreen
        '
        Me.CheckButtonFullScreen.Checked = False
        Me.CheckButtonFullScreen.Image = ResourceStrings.GetBitmapResource19()
        resources.ApplyResources(Me.CheckButtonFullScreen, "CheckButtonFullScreen")
        Me.CheckButtonFullScreen.Name = "CheckButtonFullScreen"
        Me.CheckButtonFullScreen.ShowToolTipText = True
        Me.CheckButtonFullScreen.UseVisualStyleBackColor = True
        '
        'CheckButtonActiveWindow
        '
        Me.CheckButtonActiveWindow.Checked = False
        Me.CheckButtonActiveWindow.Image = ResourceStrings.GetBitmapResource18()
        resources.ApplyResources(Me.CheckButtonActiveWindow, "CheckButtonActiveWindow")
        Me.CheckButtonActiveWindow.Name = "CheckButtonActiveWindow"
        Me.CheckButtonActiveWindow.ShowToolTipText = True
        Me.CheckButtonActiveWindow.UseVisualStyleBackColor = True
        '
        'CheckButtonWindow
        '
        Me.CheckButtonWindow.Checked = False
        Me.CheckButtonWindow.Image = ResourceStrings.GetBitmapResource21()
        resources.ApplyResources(Me.CheckButtonWindow, "CheckButtonWindow")
        Me.CheckButtonWindow.Name = "CheckButtonWindow"
        Me.CheckButtonWindow.ShowToolTipText = True
        Me.CheckButtonWindow.UseVisualStyleBackColor = True
        '
        'CheckButtonRegion
        '
        Me.CheckButtonRegion.Checked = False
        Me.CheckButtonRegion.Image = ResourceStrings.GetBitmapResource20()
        resources.ApplyResources(Me.CheckButtonRegion, "CheckButtonRegion")
        Me.CheckButtonRegion.Name = "CheckButtonRegion"
        Me.CheckButtonRegion.ShowToolTipText = True
        Me.CheckButtonRegion.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GuiManager1
        '
        Me.GuiManager1.SetHostForm(Me)
        '
        'CaptureModeDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBoxIncludeCursor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CaptureModeDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GuiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckButtonFullScreen As CaptureModeButton
    Friend WithEvents CheckButtonActiveWindow As CaptureModeButton
    Friend WithEvents CheckBoxIncludeCursor As System.Windows.Forms.CheckBox
    Friend WithEvents CheckButtonWindow As CaptureModeButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CheckButtonRegion As CaptureModeButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GuiManager1 As AeroGlassExtender

End Class
