' Builds the drop-down that ColorPicker shows on a left click. It holds a tab control with two
' pages: one shows a 64-swatch palette, the other lists every named Color. These are hosted in a
' borderless ToolStripDropDown sized exactly to the tab control. The ColorDialog passed in is the
' one ColorPicker also uses, so the palette's last two rows show that dialog's custom colours.
' ItemPicked is the event ColorPicker listens to for the chosen colour.
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms.Design


Partial Public NotInheritable Class ColorPicker
  Inherits Control

  Partial Public NotInheritable Class ColorPickerDropDown
    Inherits ToolStripDropDown

    Private _Origin As Integer
    Private _PickedColor As Color
    Friend WithEvents BoxCustom As CustomPaletteBox
    Friend WithEvents BoxWeb As NamedColorListBox

    Public Event ItemPicked As ItemPickedEventHandler

    ''' <summary>
    ''' The ColorDialog reference is handed on to the palette, which reads CustomColors at paint
    ''' time. Custom colours defined in the dialog later therefore appear the next time the palette
    ''' paints.
    ''' </summary>
    Public Sub New(ByVal _ColorDialog As ColorDialog)

      Dim _Host As ToolStripControlHost
      Dim _Panel As Panel
      Dim _TabControl As New TabControl
      Dim _PageCustomColors As New TabPage
      Dim _PageSystemColors As New TabPage

      _TabControl.Controls.Add(_PageCustomColors)
      _TabControl.Controls.Add(_PageSystemColors)
      ' The 203 x 220 size drives everything below: the panel, the host and the drop-down itself
      ' all copy it.
      _TabControl.Size = New Size(203, 220)
      Me.BoxCustom = New CustomPaletteBox(_ColorDialog)

      Me.BoxCustom.Dock = DockStyle.Fill
      Me.BoxCustom.BackColor = Color.Transparent
      Me.BoxCustom.Margin = New Padding(0)

      Me.BoxWeb = New NamedColorListBox
      Me.BoxWeb.Dock = DockStyle.Fill

      _PageCustomColors.Padding = New Padding(0)
      _PageCustomColors.TabIndex = 0
      _PageCustomColors.Text = ResourceStrings.GetStringResource06()
      _PageCustomColors.UseVisualStyleBackColor = True
      _PageCustomColors.Controls.Add(Me.BoxCustom)

      _PageSystemColors.Padding = New Padding(0)
      _PageSystemColors.TabIndex = 1
      _PageSystemColors.Text = ResourceStrings.GetStringResource07()
      _PageSystemColors.UseVisualStyleBackColor = True
      _PageSystemColors.Controls.Add(Me.BoxWeb)

      _Panel = New Panel
      _Panel.BorderStyle = BorderStyle.None
      _Panel.Size = _TabControl.Size
      _Panel.Controls.Add(_TabControl)

      ' A ToolStripDropDown shows only ToolStripItems, so the panel is wrapped in a
      ' ToolStripControlHost. AutoSize is off on both the host and the drop-down so neither
      ' resizes away from the panel. The empty margins and paddings keep the tabs flush with the
      ' drop-down's edge.
      _Host = New ToolStripControlHost(_Panel)
      _Host.Margin = Padding.Empty
      _Host.Padding = Padding.Empty
      _Host.AutoSize = False
      _Host.Size = _Panel.Size


      Me.AutoSize = False
      Me.Margin = Padding.Empty
      Me.Padding = Padding.Empty
      Me.AllowTransparency = True
      Me.Size = _Panel.Size

      Me.Items.Add(_Host)

    End Sub

    Partial Public NotInheritable Class NamedColorListBox
      Inherits ListBox

      Private _PickedColor As Color
      Public Event ColorList As ColorListEventHandler

      Public Sub New()

        MyBase.New()
        ' With OwnerDrawFixed every row is 14 pixels high and is painted by owner-draw code rather
        ' than by ListBox. Turning IntegralHeight off lets the docked list fill its tab page
        ' without being trimmed to whole rows.
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
        MyBase.ItemHeight = 14
        MyBase.IntegralHeight = False

        ' BeginUpdate and EndUpdate stop the list from redrawing after each addition.
        MyBase.BeginUpdate()
        MyBase.Items.Clear()

        Dim _EmptyColor As Color

        ' Reflection picks each public Color-typed property of Color. These are the shared named
        ' colours such as Red or Transparent, because the instance properties (A, R, G, B, Name,
        ' IsEmpty and so on) are not of type Color. The default _EmptyColor only serves as the
        ' GetValue target, which shared properties ignore. GetProperties promises no order, so the
        ' list is not guaranteed to be alphabetical.
        For Each _ColorProperty As PropertyInfo In GetType(Color).GetProperties
          If _ColorProperty.PropertyType Is GetType(Color) Then
            MyBase.Items.Add(New NamedColorItem(CType(_ColorProperty.GetValue(_EmptyColor, Nothing), Color), _ColorProperty.Name))
          End If
        Next

        MyBase.EndUpdate()

      End Sub


      Partial Public NotInheritable Class NamedColorItem

        Private _PickedColor As Color
        Private _ColorName As String

        Public Sub New(ByVal PickedColor As Color, ByVal ColorName As String)

          Me._ColorName = ColorName
          Me._PickedColor = PickedColor

        End Sub

        ''' <summary>
        ''' ListBox falls back to an item's ToString for its text, so this method decides the name
        ''' each entry shows.
        ''' </summary>
        Public Overrides Function ToString() As String
          Return Me.GetDisplayName()
        End Function

      End Class

      Public Delegate Sub ColorListEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Class

    Partial Public NotInheritable Class CustomPaletteBox
      Inherits Control

      Private _ColorDialog As ColorDialog
      ''' <summary>
      ''' A value of -1 matches no swatch index, so no focus rectangle is drawn until this is set.
      ''' </summary>
      Private _PickedIndex As Integer = -1
      Private _PickedColor As Color
      Public Event SwatchClick As SwatchClickEventHandler

      ''' <summary>
      ''' The 48 fixed colours fill the first six rows of the eight-column grid.
      ''' </summary>
      Private Shared _BasicColors As Color() = New Color() {Color.White, Color.FromArgb(255, 192, 192), Color.FromArgb(255, 224, 192), Color.FromArgb(255, 255, 192), Color.FromArgb(192, 255, 192), Color.FromArgb(192, 255, 255), Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255), Color.FromArgb(224, 224, 224), Color.FromArgb(255, 128, 128), Color.FromArgb(255, 192, 128), Color.FromArgb(255, 255, 128), Color.FromArgb(128, 255, 128), Color.FromArgb(128, 255, 255), Color.FromArgb(128, 128, 255), Color.FromArgb(255, 128, 255), Color.Silver, Color.Red, Color.FromArgb(255, 128, 0), Color.Yellow, Color.Lime, Color.Aqua, Color.Blue, Color.Magenta, Color.Gray, Color.FromArgb(192, 0, 0), Color.FromArgb(192, 64, 0), Color.FromArgb(192, 192, 0), Color.FromArgb(0, 192, 0), Color.FromArgb(0, 192, 192), Color.FromArgb(0, 0, 192), Color.FromArgb(192, 0, 192), Color.FromArgb(64, 64, 64), Color.Maroon, Color.FromArgb(128, 64, 0), Color.Olive, Color.Green, Color.Teal, Color.Navy, Color.Purple, Color.Black, Color.FromArgb(64, 0, 0), Color.FromArgb(128, 64, 64), Color.FromArgb(64, 64, 0), Color.FromArgb(0, 64, 0), Color.FromArgb(0, 64, 64), Color.FromArgb(0, 0, 64), Color.FromArgb(64, 0, 64)}

      Public Sub New(ByVal _ColorDialog As ColorDialog)

        MyBase.New()
        Me._ColorDialog = _ColorDialog
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        ' This style lets the drop-down set BackColor to Color.Transparent on this control;
        ' without it, that assignment throws.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

      End Sub

      Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' Indices 0..47 come from _BasicColors. Indices 48..63 come from the dialog's 16 custom
        ' colours, which are stored as OLE (BGR) integers and so go through FromOle.
        Dim _CustomColorsIndex As Integer = 48
        Dim _Graphics As Graphics = e.Graphics
        Dim _Index As Integer = 0
        Dim _Color As Color


        ' Do...Loop Until runs the body before testing the index, so it paints exactly 64
        ' swatches, indices 0 to 63.
        Do
          If (_Index < _CustomColorsIndex) Then
            _Color = _BasicColors(_Index)
          Else
            _Color = ColorTranslator.FromOle( _
              Me._ColorDialog.CustomColors(_Index - _CustomColorsIndex))
          End If


          ' Swatches run eight per row on a 24-pixel pitch, each 20 pixels square with a 4-pixel
          ' gap. For example, index 50 lands at x = 4 + 2*24 = 52 and y = 4 + 6*24 = 148, and
          ' shows custom colour 2. The grid ends at 4 + 7*24 + 20 = 192 pixels, inside the
          ' 203-pixel tab width.
          Dim _XCoord As Integer = 4 + ((_Index Mod 8) * 24)
          Dim _YCoord As Integer = 4 + ((_Index \ 8) * 24)

          Dim _Brush As New SolidBrush(_Color)
          _Graphics.FillRectangle(_Brush, _XCoord, _YCoord, 20, 20)
          _Brush.Dispose()
          ControlPaint.DrawBorder3D(_Graphics, _XCoord, _YCoord, 20, 20, Border3DStyle.Sunken)

          If _Index = Me._PickedIndex Then
            Dim _FocusRectangle As Rectangle = New Rectangle(_XCoord, _YCoord, 20, 20)
            ' Inflating by 2 places the dotted focus frame just outside the sunken border.
            _FocusRectangle.Inflate(2, 2)
            ControlPaint.DrawFocusRectangle(_Graphics, _FocusRectangle)
          End If

          _Index = _Index + 1
        Loop Until _Index > 63

      End Sub

      Public Delegate Sub SwatchClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Class

    Public Delegate Sub ItemPickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

  End Class

End Class
