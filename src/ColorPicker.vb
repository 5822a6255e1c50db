' Draws a fixed 45-pixel foreground/background colour swatch pair with swap and reset hot spots,
' and turns mouse clicks into colour changes. A left click on a swatch opens the nested
' ColorPickerDropDown, and m_DropDown_ItemPicked writes the chosen colour back. A right click
' opens a full ColorDialog instead. The regions built in the constructor drive hit-testing, while
' OnPaint redraws the same rectangles from literal coordinates, so the two must change together.
' Every colour change, whether from clicks or the setters, raises ColorChanged with Nothing as its
' EventArgs.
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design


Public NotInheritable Class ColorPicker
  Inherits Control

  Private _ForeRegion As Region
  Private _BackRegion As Region
  Private _ResetRegion As Region
  Private _SwapRegion As Region

  Private _ForeColor As Color = Color.Black
  Private _BackColor As Color = Color.White
  ''' <summary>
  ''' One dialog instance serves right clicks here and is also passed to the drop-down, whose custom
  ''' palette reads its CustomColors.
  ''' </summary>
  Private _ColorDialog As ColorDialog

  ''' <summary>
  ''' Declared WithEvents so m_DropDown_ItemPicked receives the colour chosen in the drop-down.
  ''' </summary>
  Private WithEvents m_DropDown As ColorPickerDropDown
  Private _ResetImage As Image = ResourceStrings.GetBitmapResource11()
  Private _SwapImage As Image = ResourceStrings.GetBitmapResource12()

  Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)

  Public Sub New()

    Me.DoubleBuffered = True

    Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)

    Me._ForeRegion = New Region(New Rectangle(0, 0, 28, 28))
    Me._BackRegion = New Region(New Rectangle(16, 16, 28, 28))
    Me._SwapRegion = New Region(New Rectangle(28, 0, 16, 16))
    Me._ResetRegion = New Region(New Rectangle(0, 28, 16, 16))
    ' Fore covers 0..28 and back covers 16..44 on both axes, so they overlap in the 16..28 square.
    ' Excluding the fore region from the back one sends clicks in that overlap to the foreground,
    ' which OnPaint also draws on top.
    Me._BackRegion.Exclude(Me._ForeRegion)

    ' Width and height are pinned at 45 because the back outline ends at pixel 44 (16 + 28), and
    ' DrawRectangle draws one pixel past the rectangle's width.
    Dim _Size As New Size(45, 45)
    Me.MinimumSize = _Size
    Me.Size = _Size
    Me.MaximumSize = _Size


    Me._ColorDialog = New ColorDialog
    ' FullOpen shows the custom-colour section as soon as the dialog opens.
    Me._ColorDialog.FullOpen = True

    Me.m_DropDown = New ColorPickerDropDown(Me._ColorDialog)

  End Sub


  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    MyBase.OnPaint(e)

    Dim g As Graphics = e.Graphics

    Dim _ForeRectangle As New Rectangle(0, 0, 28, 28)
    Dim _BackRectangle As New Rectangle(16, 16, 28, 28)

    ' The icons sit one pixel inside the reset (0,28) and swap (28,0) hit areas.
    If (Not Me._ResetImage Is Nothing) Then g.DrawImage(Me._ResetImage, 0, 29)
    If (Not Me._SwapImage Is Nothing) Then g.DrawImage(Me._SwapImage, 29, 0)


    ' The background is drawn first so the foreground swatch overlaps it. Each swatch is a black
    ' outline, a white ring and an inset fill. For the 0..28 rectangle the fill covers pixels
    ' 2..26, leaving white at pixels 1 and 27.
    g.FillRectangle(Brushes.White, _BackRectangle)
    g.DrawRectangle(Pens.Black, _BackRectangle)

    Dim _SwatchBrush As New SolidBrush(Me._BackColor)
    g.FillRectangle(_SwatchBrush, _BackRectangle.X + 2, _BackRectangle.Y + 2, _BackRectangle.Width - 3, _BackRectangle.Height - 3)
    _SwatchBrush.Dispose()

    g.FillRectangle(Brushes.White, _ForeRectangle)
    g.DrawRectangle(Pens.Black, _ForeRectangle)
    _SwatchBrush = New SolidBrush(Me._ForeColor)
    g.FillRectangle(_SwatchBrush, _ForeRectangle.X + 2, _ForeRectangle.Y + 2, _ForeRectangle.Width - 3, _ForeRectangle.Height - 3)
    _SwatchBrush.Dispose()

  End Sub


  Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseUp(e)


    If e.Button = Windows.Forms.MouseButtons.Left Then

      If Me._ForeRegion.IsVisible(e.X, e.Y) Then
        ' The drop-down is given 1 for the foreground and 2 for the background, the same codes
        ' m_DropDown_ItemPicked reads back from Origin. The last two numbers are each swatch's
        ' left edge and bottom edge.
        Me.m_DropDown.ShowPicker(1, Me._ForeColor, Me, 0, 28)

      ElseIf Me._BackRegion.IsVisible(e.X, e.Y) Then
        Me.m_DropDown.ShowPicker(2, Me._BackColor, Me, 16, 44)

      ElseIf Me._SwapRegion.IsVisible(e.X, e.Y) Then
        Dim _SwapColor As Color = Me._ForeColor
        Me._ForeColor = Me._BackColor
        Me._BackColor = _SwapColor
        Me.Invalidate()
        RaiseEvent ColorChanged(Me, Nothing)

      ElseIf Me._ResetRegion.IsVisible(e.X, e.Y) Then
        ' Reset restores the constructor defaults of black on white.
        Me._ForeColor = Color.Black
        Me._BackColor = Color.White
        Me.Invalidate()
        RaiseEvent ColorChanged(Me, Nothing)

      End If

    ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

      ' Right clicks skip the drop-down. The dialog is preloaded with the current colour, the
      ' colour changes only when the user confirms with OK, and only the clicked swatch is
      ' repainted.
      If Me._ForeRegion.IsVisible(e.X, e.Y) Then
        Me._ColorDialog.Color = Me._ForeColor
        If Me._ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
          Me._ForeColor = Me._ColorDialog.Color
          Me.Invalidate(Me._ForeRegion)
          RaiseEvent ColorChanged(Me, Nothing)
        End If

      ElseIf Me._BackRegion.IsVisible(e.X, e.Y) Then
        Me._ColorDialog.Color = Me._BackColor
        If Me._ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
          Me._BackColor = Me._ColorDialog.Color
          Me.Invalidate(Me._BackRegion)
          RaiseEvent ColorChanged(Me, Nothing)
        End If

      End If

    End If

  End Sub

  Public Function GetForeColor() As Color
    Return Me._ForeColor
  End Function

  Public Sub SetForeColor(ByVal value As Color)
    ' ColorChanged is raised even when the new value equals the old one.
    Me._ForeColor = value
    Me.Invalidate(Me._ForeRegion)
    RaiseEvent ColorChanged(Me, Nothing)
  End Sub


  Public Function GetBackColor() As Color
    Return Me._BackColor
  End Function

  Public Sub SetBackColor(ByVal value As Color)
    Me._BackColor = value
    Me.Invalidate(Me._BackRegion)
    RaiseEvent ColorChanged(Me, Nothing)
  End Sub

  Private Sub m_DropDown_ItemPicked(ByVal sender As Object, ByVal e As EventArgs) Handles m_DropDown.ItemPicked
    ' An Origin other than 1 or 2 changes nothing and raises no event, but the whole control is
    ' still repainted.
    If (Me.m_DropDown.Origin = 1) Then
      Me._ForeColor = Me.m_DropDown.SelectedColor
      RaiseEvent ColorChanged(Me, Nothing)
    ElseIf (Me.m_DropDown.Origin = 2) Then
      Me._BackColor = Me.m_DropDown.SelectedColor
      RaiseEvent ColorChanged(Me, Nothing)
    End If
    Me.Invalidate()
  End Sub

End Class
