''' <summary>
''' The drop-down palette's picking: ColorPickerDialog.vb builds the drop-down and its two boxes,
''' this part shows it and hands the colour that a click picks to ColorPicker.
''' </summary>
Partial Public NotInheritable Class ColorPicker

  Partial Public NotInheritable Class ColorPickerDropDown

    ''' <summary>
    ''' What ShowPicker was called for; ColorPicker uses 1 for the fore colour and 2 for the back
    ''' colour.
    ''' </summary>
    Public ReadOnly Property Origin() As Integer
      Get
        Return Me._Origin
      End Get
    End Property

    ''' <summary>
    ''' The colour handed to ShowPicker until a swatch or a named colour is clicked.
    ''' </summary>
    Public ReadOnly Property SelectedColor() As Color
      Get
        Return Me._PickedColor
      End Get
    End Property

    ''' <summary>
    ''' Marks the current colour in both boxes and drops the palette down at x, y in the
    ''' coordinates of parentControl.
    ''' </summary>
    Public Sub ShowPicker(ByVal originValue As Integer, ByVal currentColor As Color, ByVal parentControl As Control, ByVal x As Integer, ByVal y As Integer)
      Me._Origin = originValue
      Me._PickedColor = currentColor
      Me.BoxCustom.SetColor(currentColor)
      Me.BoxWeb.SetColor(currentColor)
      Me.Show(parentControl, x, y)
    End Sub

    Private Sub BoxCustom_SwatchClick(ByVal sender As Object, ByVal e As EventArgs) Handles BoxCustom.SwatchClick
      Me.PickColor(Me.BoxCustom.SelectedColor)
    End Sub

    Private Sub BoxWeb_ColorList(ByVal sender As Object, ByVal e As EventArgs) Handles BoxWeb.ColorList
      Me.PickColor(Me.BoxWeb.SelectedColor)
    End Sub

    ''' <summary>
    ''' The palette closes before ItemPicked is raised.
    ''' </summary>
    Private Sub PickColor(ByVal value As Color)
      Me._PickedColor = value
      Me.Close()
      RaiseEvent ItemPicked(Me, EventArgs.Empty)
    End Sub

    Partial Public NotInheritable Class NamedColorListBox

      Public ReadOnly Property SelectedColor() As Color
        Get
          Return Me._PickedColor
        End Get
      End Property

      ''' <summary>
      ''' Selects the first named colour with the same value, or none.
      ''' </summary>
      Public Sub SetColor(ByVal value As Color)
        Me._PickedColor = value
        MyBase.SelectedIndex = -1
        For i As Integer = 0 To MyBase.Items.Count - 1
          If CType(MyBase.Items(i), NamedColorItem).GetColor().ToArgb() = value.ToArgb() Then
            MyBase.SelectedIndex = i
            Exit For
          End If
        Next
      End Sub

      ''' <summary>
      ''' A left click on a row picks its colour.
      ''' </summary>
      Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button <> MouseButtons.Left Then Return
        Dim index As Integer = MyBase.IndexFromPoint(e.Location)
        If index < 0 Then Return
        Me._PickedColor = CType(MyBase.Items(index), NamedColorItem).GetColor()
        RaiseEvent ColorList(Me, EventArgs.Empty)
      End Sub

      ''' <summary>
      ''' Each row shows a swatch of its colour and the colour's name; the selected row is shaded
      ''' with a light highlight.
      ''' </summary>
      Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        MyBase.OnDrawItem(e)
        If e.Index < 0 Then Return
        Dim item As NamedColorItem = CType(MyBase.Items(e.Index), NamedColorItem)
        Dim g As Graphics = e.Graphics

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
          Dim highlightBrush As New SolidBrush(HighlightPalette.GetHighlightLightest())
          g.FillRectangle(highlightBrush, e.Bounds)
          highlightBrush.Dispose()
          g.DrawRectangle(SystemPens.Highlight, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1)
        Else
          Dim backBrush As New SolidBrush(MyBase.BackColor)
          g.FillRectangle(backBrush, e.Bounds)
          backBrush.Dispose()
        End If

        Dim swatch As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, 20, e.Bounds.Height - 5)
        Dim swatchBrush As New SolidBrush(item.GetColor())
        g.FillRectangle(swatchBrush, swatch)
        swatchBrush.Dispose()
        Dim borderPen As New Pen(HighlightPalette.GetButtonShadow())
        g.DrawRectangle(borderPen, swatch)
        borderPen.Dispose()

        TextRenderer.DrawText(g, item.GetDisplayName(), e.Font, _
          New Rectangle(swatch.Right + 4, e.Bounds.Y, e.Bounds.Right - swatch.Right - 4, e.Bounds.Height), _
          MyBase.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
      End Sub

      Partial Public NotInheritable Class NamedColorItem

        Public Function GetDisplayName() As String
          Return Me._ColorName
        End Function

        Public Function GetColor() As Color
          Return Me._PickedColor
        End Function

      End Class

    End Class

    Partial Public NotInheritable Class CustomPaletteBox

      Public ReadOnly Property SelectedColor() As Color
        Get
          Return Me._PickedColor
        End Get
      End Property

      ''' <summary>
      ''' Puts the focus box on the first swatch of the same value, or on none.
      ''' </summary>
      Public Sub SetColor(ByVal value As Color)
        Me._PickedColor = value
        Me._PickedIndex = -1
        For i As Integer = 0 To 63
          If GetSwatchColor(i).ToArgb() = value.ToArgb() Then
            Me._PickedIndex = i
            Exit For
          End If
        Next
        Me.Invalidate()
      End Sub

      ''' <summary>
      ''' The colour of swatch 0 to 63, as OnPaint draws it.
      ''' </summary>
      Private Function GetSwatchColor(ByVal index As Integer) As Color
        If index < 48 Then Return _BasicColors(index)
        Return ColorTranslator.FromOle(Me._ColorDialog.CustomColors(index - 48))
      End Function

      ''' <summary>
      ''' A left click on a swatch picks its colour; a click between swatches picks nothing. The
      ''' grid is the one OnPaint draws: 8 columns at a 24 pixel pitch from 4, 4, 20 pixel swatches.
      ''' </summary>
      Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button <> MouseButtons.Left OrElse e.X < 4 OrElse e.Y < 4 Then Return
        Dim column As Integer = (e.X - 4) \ 24
        Dim row As Integer = (e.Y - 4) \ 24
        If column > 7 OrElse row > 7 OrElse (e.X - 4) Mod 24 >= 20 OrElse (e.Y - 4) Mod 24 >= 20 Then Return
        Me._PickedIndex = row * 8 + column
        Me._PickedColor = GetSwatchColor(Me._PickedIndex)
        Me.Invalidate()
        RaiseEvent SwatchClick(Me, EventArgs.Empty)
      End Sub

    End Class

  End Class

End Class
