Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles

Imports System.Runtime.InteropServices

#Region "AeroGlassExtender"

''' <summary>
''' Extends the glass frame of the host form into its client area and assigns the matching renderers to its tool strips.
''' </summary>
<System.ComponentModel.DesignTimeVisible(True), _
 System.ComponentModel.ToolboxItemFilter(""), _
 System.ComponentModel.ToolboxItem(True), _
 System.ComponentModel.DesignerCategory("UserControl"), _
 System.ComponentModel.Designer(GetType(AeroGlassDesigner), GetType(System.ComponentModel.Design.IDesigner))> _
Partial Public NotInheritable Class AeroGlassExtender
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize

#Region "Fields"

    ''' <summary>
    ''' WithEvents lets a system colour change reapply the theme. ApplyGlassTheme reads this form's
    ''' controls, so the host form must be set before EndInit or ApplyGlassTheme runs.
    ''' </summary>
    Private WithEvents m_Parent As Form
    ''' <summary>
    ''' Only one drag window is kept; a later top menu strip releases and replaces the earlier one.
    ''' </summary>
    Private mDragWindow As MenuStripDragWindow

#End Region ' Fields

#Region "Native Methods"

    ''' <summary>
    ''' With PreserveSig False a failing HRESULT is thrown as an exception. dwmapi.dll exists only
    ''' from Windows major version 6 on, which is why every call sits behind a version check.
    ''' </summary>
    <DllImport("dwmapi.dll", EntryPoint:="DwmIsCompositionEnabled", PreserveSig:=False)> _
    Public Shared Function DwmIsCompositionEnabled() As Boolean
    End Function

    ''' <summary>
    ''' ByRef passes a pointer to the margins structure, as the native call expects.
    ''' </summary>
    <DllImport("dwmapi.dll", EntryPoint:="DwmExtendFrameIntoClientArea", PreserveSig:=False)> _
    Public Shared Sub DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef pMarInset As FrameMargins)
    End Sub

#End Region ' Native Methods

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of AeroGlassExtender class.
    ''' </summary>
    Public Sub New()
        Me.m_Parent = Nothing
    End Sub

#End Region

#Region "Methods"

    Public Function GetHostForm() As Form
        Return Me.m_Parent
    End Function

    Public Sub SetHostForm(ByVal value As Form)
        Me.m_Parent = value
    End Sub

    Private Sub m_Parent_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_Parent.SystemColorsChanged
        ApplyGlassTheme()
    End Sub

    ''' <summary>
    ''' Assigns the renderers to the tool strips of the host form and extends the glass frame over the top menu strips.
    ''' </summary>
    Public Sub ApplyGlassTheme()
        ' This sets the process-wide default renderer before the version check, so it applies on
        ' every system and in design mode too.
        ToolStripManager.Renderer = New GradientToolStripRenderer()
        If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 AndAlso Not DesignMode Then
            Dim colorTable As GlassColorTable
            Dim menuHeight As Integer = 0
            Dim ctrl As Control
            ' The walk runs from the end of the collection, so a top menu strip is counted before
            ' the tool strips checked after it. A plain ToolStrip gets the vertical gradient only
            ' once menuHeight is above 0.
            For i As Integer = Me.m_Parent.Controls.Count - 1 To 0 Step -1
                ctrl = Me.m_Parent.Controls(i)
                ' Every MenuStrip at Top 0 adds its height, so two 24-pixel strips give a 48-pixel
                ' glass band.
                If TypeOf ctrl Is MenuStrip AndAlso ctrl.Top = 0 Then
                    menuHeight += ctrl.Height
                    CType(ctrl, MenuStrip).Renderer = New GlassMenuStripRenderer()
                    ' The old handle is released before the new one is subclassed, so only one
                    ' menu strip's messages go through a drag window.
                    If Me.mDragWindow IsNot Nothing Then
                        Me.mDragWindow.ReleaseHandle()
                    End If
                    Me.mDragWindow = New MenuStripDragWindow(CType(ctrl, MenuStrip))
                    Me.mDragWindow.AssignHandle(ctrl.Handle)
                ElseIf ctrl.GetType() Is GetType(ToolStrip) AndAlso menuHeight > 0 Then
                    CType(ctrl, ToolStrip).Renderer = New VerticalGradientRenderer()
                ElseIf ctrl.GetType() Is GetType(StatusStrip) Then
                    CType(ctrl, StatusStrip).Renderer = New StatusStripRenderer()
                End If
            Next
            ' Only the top margin is extended; left, right and bottom stay 0. With no top menu
            ' strip the margin is 0.
            If IsGlassEnabled() Then
                Dim margins As FrameMargins
                margins = New FrameMargins()
                margins.Top = menuHeight
                DwmExtendFrameIntoClientArea(Me.m_Parent.Handle, margins)
            End If
            ' The back colour is set even when composition is off, so the form matches the status
            ' strip fill.
            colorTable = New GlassColorTable()
            Me.m_Parent.BackColor = colorTable.ToolStripGradientEnd
        End If
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' The theme is applied once the designer has finished setting properties, which includes the
    ''' host form.
    ''' </summary>
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        ApplyGlassTheme()
    End Sub

    Private Function IsGlassEnabled() As Boolean
        ' OrElse stops before the native call in design mode or on older systems, so dwmapi.dll is
        ' never called there.
        If DesignMode OrElse Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 OrElse Not DwmIsCompositionEnabled() Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Assigns the renderer matching the current operating system to the specified <see cref="ToolStrip"/>.
    ''' </summary>
    ''' <param name="toolStrip">The <see cref="ToolStrip"/> to render.</param>
    Public Shared Sub ApplyRenderer(ByVal toolStrip As ToolStrip)
        ' The choice depends only on the major version, not on whether composition is on.
        If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
            toolStrip.Renderer = New FlatVerticalRenderer()
        Else
            toolStrip.Renderer = New ClassicToolStripRenderer()
        End If
    End Sub

#End Region ' Methods

#Region "MenuStripDragWindow"

    ''' <summary>
    ''' Represents the <see cref="NativeWindow"/> that helps to move the form of a <see cref="MenuStrip"/> using the mouse.
    ''' </summary>
    Public NotInheritable Class MenuStripDragWindow
        Inherits NativeWindow

#Region "Fields"

        Private mMenuStrip As MenuStrip
        Friend WithEvents m_Form As Form
        ''' <summary>
        ''' Point.Empty means no drag is in progress; otherwise this holds the form location minus
        ''' the cursor position.
        ''' </summary>
        Private mPositionOnMouseDown As Point

#End Region ' Fields

#Region "Constructor"

        ''' <summary>
        ''' Initializes a new instance of MenuStripDragWindow class.
        ''' </summary>
        ''' <param name="aMenuStrip">The <see cref="MenuStrip"/> whose parent <see cref="Form"/> can be moved by using the mouse.</param>
        Public Sub New(ByVal aMenuStrip As MenuStrip)
            Me.mPositionOnMouseDown = Point.Empty
            Me.mMenuStrip = aMenuStrip
            ' The form is looked up once here, so the menu strip must already sit on its form.
            m_Form = mMenuStrip.FindForm
        End Sub

#End Region

#Region "WndProc"

        ''' <summary>
        ''' Processes Windows messages.
        ''' </summary>
        ''' <param name="m">The Windows <see cref="Message"/> to process.</param>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

            Select Case m.Msg
                ' The hit band runs from 3 pixels left of the first item to 3 pixels right of the
                ' last. For items spanning 10 to 200 it covers 7 to 203. A press outside it starts
                ' a drag, and mouse capture keeps the moves coming when the cursor leaves the
                ' strip.
                Case 513 ' WM_LBUTTONDOWN
                    If (Me.mMenuStrip.Items.Count <> 0) Then
                        Dim itemBounds As Rectangle = Me.mMenuStrip.Items(0).Bounds
                        Dim bounds As Rectangle = _
                            New Rectangle(itemBounds.X - 3,
                                          0,
                                          Me.mMenuStrip.Items(Me.mMenuStrip.Items.Count - 1).Bounds.Right - Me.mMenuStrip.Items(0).Bounds.X + 6,
                                          Me.mMenuStrip.Height)
                        Dim position As Point = Control.MousePosition
                        bounds = Me.mMenuStrip.RectangleToScreen(bounds)
                        If Not bounds.Contains(position) Then
                            Me.mPositionOnMouseDown = Me.m_Form.Location
                            ' With the form at (100,50) and the cursor at (300,60) this stores
                            ' (-200,-10). Moving the cursor to (310,70) then puts the form at
                            ' (110,60).
                            Me.mPositionOnMouseDown.Offset(-position.X, -position.Y)
                            Me.mMenuStrip.Capture = True
                        End If
                    End If
                Case 512 ' WM_MOUSEMOVE
                    ' The sentinel is Point.Empty, so an offset that is exactly (0,0) counts as no
                    ' drag.
                    If Not (Me.mPositionOnMouseDown = Point.Empty) Then
                        Dim pos As Point = Me.mPositionOnMouseDown
                        pos.Offset(Control.MousePosition)
                        Me.m_Form.Location = pos
                    End If
                Case 514 ' WM_LBUTTONUP
                    If (Not (Me.mPositionOnMouseDown = Point.Empty)) Then
                        Me.mMenuStrip.Capture = False
                        Me.mPositionOnMouseDown = Point.Empty
                    End If
            End Select

            ' Every message still reaches the base, so menu items keep getting their clicks.
            MyBase.WndProc(m)

        End Sub

#End Region ' WndProc

    End Class ' MenuStripDragWindow

#End Region ' MenuStripDragWindow

#Region "SystemColorTable"
    ''' <summary>
    ''' Specifies the system colors for use in the rendering of the ToolStrip objects.
    ''' </summary>
    Public NotInheritable Class SystemColorTable
        Inherits ProfessionalColorTable

#Region "Constructor"
        ''' <summary>
        ''' Initializes a new instance of SystemColorTable class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            MyBase.UseSystemColors = True
        End Sub
#End Region

    End Class
#End Region ' SystemColorTable

#Region "ClassicToolStripRenderer"
    ''' <summary>
    ''' Renders the background of a <see cref="ToolStrip"/> with the color of its parent and does not render the border.
    ''' </summary>
    Public NotInheritable Class ClassicToolStripRenderer
        Inherits GradientToolStripRenderer

#Region "Methods"

        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
            ' This fills with the parent's colour, so the strip must have a parent when it paints.
            e.Graphics.Clear(e.ToolStrip.Parent.BackColor)
        End Sub

        ''' <summary>
        ''' Leaving this empty suppresses the border.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        End Sub

#End Region ' Methods

    End Class
#End Region ' ClassicToolStripRenderer

#Region "Renderers"

    ''' <summary>
    ''' Specifies the default background rendering for the colors of the Menu and ToolStrip.
    ''' </summary>
    Public Class GradientToolStripRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' Initializes a new instance of GradientToolStripRenderer class.
        ''' </summary>
        Public Sub New()
            MyBase.New(New SystemColorTable)
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBackground"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            ' Horizontal gradient from begin to end colour; the brush is disposed after each
            ' paint.
            Dim b As New System.Drawing.Drawing2D.LinearGradientBrush(e.AffectedBounds, ColorTable.ToolStripGradientBegin, ColorTable.ToolStripGradientEnd, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(b, e.AffectedBounds)
            b.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' Specifies the colors used to render the glass menu and tool strips.
    ''' </summary>
    Public NotInheritable Class GlassColorTable
        Inherits ProfessionalColorTable

#Region "Constructor"
        ''' <summary>
        ''' Initializes a new instance of GlassColorTable class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            MyBase.UseSystemColors = True
        End Sub
#End Region

        ''' <summary>
        ''' Indicates the begin color of left column of the ImageMargin.
        ''' </summary>
        Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As System.Drawing.Color
            Get
                Return Color.Red
            End Get
        End Property

        Public Overrides ReadOnly Property MenuStripGradientBegin() As System.Drawing.Color
            Get
                ' The menu strip begin and end colours are equal, so the menu gradient paints as
                ' one solid colour.
                Return System.Drawing.Color.FromArgb(249, 252, 254)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuStripGradientEnd() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(249, 252, 254)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripGradientBegin() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(249, 252, 254)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripGradientMiddle() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(231, 238, 248)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripGradientEnd() As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(220, 231, 245)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripBorder() As System.Drawing.Color
            Get
                Return SystemColors.WindowFrame
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Renders the menu strip that lies on the glass frame of the form.
    ''' </summary>
    Partial Public NotInheritable Class GlassMenuStripRenderer
        Inherits System.Windows.Forms.ToolStripProfessionalRenderer

        <DllImport("user32.dll", EntryPoint:="GetSysColor")> _
        Private Shared Function GetSysColor(ByVal nIndex As Integer) As Integer
        End Function

        <DllImport("dwmapi.dll", EntryPoint:="DwmIsCompositionEnabled", PreserveSig:=False)> _
        Public Shared Function DwmIsCompositionEnabled() As Boolean
        End Function

        ''' <summary>
        ''' Initializes a new instance of GlassMenuStripRenderer class.
        ''' </summary>
        Public Sub New()
            MyBase.New(New GlassColorTable)
        End Sub

        ''' <summary>
        ''' Returns the system colour with the given GetSysColor index as a <see cref="Color"/>.
        ''' </summary>
        Private Shared Function GetSystemColor(ByVal index As Integer) As Color
            Return ColorTranslator.FromWin32(GetSysColor(index))
        End Function

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBackground"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            ' An empty strip has no items to shape a tab around, so the base renders it.
            If (e.ToolStrip.Items.Count = 0) Then
                MyBase.OnRenderToolStripBackground(e)
            Else
                Dim myPen As New Pen(System.Drawing.Color.FromArgb(140, System.Drawing.Color.Black))
                Dim g As Graphics = e.Graphics
                Dim path As New GraphicsPath
                ' This band uses the same geometry as the drag window's hit test; change both
                ' together.
                Dim itemBounds As Rectangle = e.ToolStrip.Items(0).Bounds
                Dim tabBounds As Rectangle = _
                    New Rectangle(itemBounds.X - 3,
                                  0,
                                  e.ToolStrip.Items(e.ToolStrip.Items.Count - 1).Bounds.Right - e.ToolStrip.Items(0).Bounds.X + 6,
                                  e.ToolStrip.Height)
                ' The 8-by-8 arcs round the top corners with a 4-pixel radius. The bottom line
                ' sits 5 pixels below the strip, so the tab shape stays open at the bottom edge.
                path.AddArc(tabBounds.Left, tabBounds.Top, 8, 8, 180, 90)
                path.AddArc(tabBounds.Right - 8, tabBounds.Top, 8, 8, 270, 90)
                path.AddLine(tabBounds.Right, tabBounds.Bottom + 5, tabBounds.X, tabBounds.Bottom + 5)
                path.CloseFigure()

                ' The base paints its background only inside the tab bounds.
                MyBase.OnRenderToolStripBackground(New ToolStripRenderEventArgs(g, e.ToolStrip, tabBounds, e.BackColor))

                Dim outerRegion As New Region(e.AffectedBounds)
                outerRegion.Exclude(path)
                ' SourceCopy makes the transparent fill replace pixels instead of blending. Under
                ' the default mode, alpha 0 would leave them unchanged and the glass would not
                ' show through.
                g.CompositingMode = CompositingMode.SourceCopy
                If (DwmIsCompositionEnabled()) Then
                    g.FillRegion(Brushes.Transparent, outerRegion)
                Else
                    ' The outline pen stays 140-alpha black on glass and switches to the frame
                    ' colour only without composition.
                    myPen.Color = System.Drawing.SystemColors.WindowFrame
                    If (Form.ActiveForm Is e.ToolStrip.FindForm()) Then
                        ' We draw the background according to the state of the form.
                        Dim activeBrush As New SolidBrush(GetSystemColor(27))
                        g.FillRegion(activeBrush, outerRegion)
                        activeBrush.Dispose()
                    Else
                        Dim inactiveBrush As New SolidBrush(GetSystemColor(28))
                        g.FillRegion(inactiveBrush, outerRegion)
                        inactiveBrush.Dispose()
                    End If
                    ' Two lines run from the left edge to the tab and from the tab to the right
                    ' edge, leaving the tab's bottom open.
                    g.DrawLine(myPen, 0, tabBounds.Bottom - 1, tabBounds.X, tabBounds.Bottom - 1)
                    g.DrawLine(myPen, tabBounds.Right, tabBounds.Bottom - 1, e.AffectedBounds.Right, tabBounds.Bottom - 1)
                End If

                g.SmoothingMode = SmoothingMode.HighSpeed
                g.DrawPath(myPen, path)
                myPen.Dispose()
                outerRegion.Dispose()
                path.Dispose()
            End If
        End Sub

        Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
            ' Only top-level items are drawn with GDI+ DrawString here; drop-down items keep the
            ' base renderer's text drawing.
            If (e.Item.OwnerItem IsNot Nothing) Then
                MyBase.OnRenderItemText(e)
            Else
                Dim g As Graphics = e.Graphics
                Dim textBrush As New SolidBrush(e.Item.ForeColor)
                ' GenericDefault returns a new StringFormat each time, which is why it is disposed
                ' below.
                Dim stringF As StringFormat = StringFormat.GenericDefault
                ' NoClip lets text extend past TextRectangle instead of being cut off.
                stringF.FormatFlags = stringF.FormatFlags Or StringFormatFlags.NoClip

                ' The mnemonic ampersand is hidden or underlined according to the keyboard-cue
                ' flag passed in.
                If (e.TextFormat And TextFormatFlags.HidePrefix) Then
                    stringF.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Hide
                Else
                    stringF.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                End If
                g.DrawString(e.Text, e.TextFont, textBrush, e.TextRectangle, stringF)
                stringF.Dispose()
                textBrush.Dispose()
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Specifies the vertical gradient background of a <see cref="ToolStrip"/>.
    ''' </summary>
    Public Class VerticalGradientRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' Initializes a new instance of VerticalGradientRenderer class.
        ''' </summary>
        Public Sub New()
            MyBase.New(New GlassColorTable)
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBackground"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            Dim b As New System.Drawing.Drawing2D.LinearGradientBrush(e.AffectedBounds, ColorTable.ToolStripGradientBegin, ColorTable.ToolStripGradientEnd, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(b, e.AffectedBounds)
            b.Dispose()
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBorder"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            Dim myPen As New Pen(ColorTable.ToolStripBorder)
            ' Bottom is exclusive, so the last visible row is Bottom - 1.
            e.Graphics.DrawLine(myPen, e.AffectedBounds.X, e.AffectedBounds.Bottom - 1, e.AffectedBounds.Right, e.AffectedBounds.Bottom - 1)
            myPen.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' Renders the background of a <see cref="ToolStrip"/> with the color of its parent and does not render the border.
    ''' </summary>
    Public NotInheritable Class FlatVerticalRenderer
        Inherits VerticalGradientRenderer

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBackground"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            ' Clearing with the parent colour makes the strip blend into its container, such as
            ' the ZoomControl.
            e.Graphics.Clear(e.ToolStrip.Parent.BackColor)
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBorder"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        End Sub

    End Class

    ''' <summary>
    ''' Renders the background of a <see cref="StatusStrip"/> with the current color scheme.
    ''' </summary>
    Public NotInheritable Class StatusStripRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' Initializes a new instance of StatusStripRenderer class.
        ''' </summary>
        Public Sub New()
            MyBase.New(New GlassColorTable)
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBorder"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            Dim myPen As New Pen(ColorTable.ToolStripBorder)
            ' Only a top border line is drawn, separating the status strip from the content above.
            e.Graphics.DrawLine(myPen, e.AffectedBounds.X, e.AffectedBounds.Y, e.AffectedBounds.Right, e.AffectedBounds.Y)
            myPen.Dispose()
        End Sub

        ''' <summary>
        ''' Raises the <see cref="ToolStripRenderer.RenderToolStripBackground"/> event.
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            ' This solid fill is the same colour ApplyGlassTheme gives the form's BackColor.
            e.Graphics.Clear(Me.ColorTable.ToolStripGradientEnd)
        End Sub
    End Class


    ''' <summary>
    ''' The field order Left, Right, Top, Bottom matches the native MARGINS layout, so reordering
    ''' breaks DwmExtendFrameIntoClientArea.
    ''' </summary>
    Public Structure FrameMargins
        Public Left As Integer
        Public Right As Integer
        Public Top As Integer
        Public Bottom As Integer
    End Structure
#End Region ' Renderers

End Class

#End Region ' AeroGlassExtender
