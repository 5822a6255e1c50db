#Region " Imports "
Imports System.Drawing
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

#End Region


#Region " ToolbarPanel Control "
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ToolbarPanel
    Inherits System.Windows.Forms.UserControl

#Region "Private Fields"
    Private resources As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these buttons.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button

    Private buttonAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private ibuttonClick As System.Drawing.Image
    Private irectSel As System.Drawing.Image
    Private iwindowSel As System.Drawing.Image
    Private idrawFree As System.Drawing.Image
    Private iline As System.Drawing.Image
    Private irect As System.Drawing.Image
    Private iarrow As System.Drawing.Image
    Private ihighlighter As System.Drawing.Image
    Private iellipse As System.Drawing.Image
    Private buttonClickHandler As ClickHandler
#End Region

    ''' <summary>
    ''' Same signature as EventHandler, so one handler can also serve Button.Click.
    ''' </summary>
    Public Delegate Sub ClickHandler(ByVal sender As Object, ByVal e As EventArgs)


    Public Sub New()
        MyBase.New()

        ' The following code initializes the button control appearance,
        'to be same as the Capture control bar (Fix Issue 18).
        Me.ibuttonClick = ResourceStrings.GetBitmapResource02()
        ' All button images are loaded before InitializeComponent and InitializeButtons run.
        Me.irectSel = ResourceStrings.GetBitmapResource08()
        Me.iwindowSel = ResourceStrings.GetBitmapResource10()
        Me.idrawFree = ResourceStrings.GetBitmapResource07()
        Me.iline = ResourceStrings.GetBitmapResource05()
        Me.irect = ResourceStrings.GetBitmapResource03()
        Me.iarrow = ResourceStrings.GetBitmapResource04()
        Me.ihighlighter = ResourceStrings.GetBitmapResource06()
        Me.iellipse = ResourceStrings.GetBitmapResource09()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The following code is to load the buttons - Fix Issue 18 Part 2
        InitializeButtons()

    End Sub

    ''' <summary>
    ''' The debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally, so it still runs if disposing the container throws.
        Try
            If disposing AndAlso resources IsNot Nothing Then
                resources.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
#End Region
