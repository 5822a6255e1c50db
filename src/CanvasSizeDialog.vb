''' <summary>
''' Lets the user pick a new canvas size, either as a percentage of the image or as an absolute
''' width and height, plus one of nine anchor positions. GetImage then draws the source image,
''' unscaled, onto a new bitmap of that size at the chosen anchor. The anchor lives in the alignment
''' field. The combo box and the anchor control each write it and then call UpdateAnchor, which
''' pushes it back to both views. While the aspect box is checked, the width and height boxes keep
''' the image's ratio.
''' </summary>
Public NotInheritable Class CanvasSizeDialog
    Public Sub New(image As Image)
        Me.InitializeComponent()
        Me.imageSize = image.Size
        ' Both starting values are capped at 5000, the same ceiling GetImage applies to the
        ' canvas.
        Me.NumericUpDownHeight.Value = Math.Min(image.Height, 5000)
        Me.NumericUpDownWidth.Value = Math.Min(image.Width, 5000)
        ' Selecting index 0 here raises SelectedIndexChanged, whose handler calls UpdateAnchor
        ' again; that nested call returns at once because the static flag is still set.
        Me.UpdateAnchor()
        ' Percentage starts checked, so this handler never fires on its own at startup. Calling it
        ' here disables width, height and the aspect box until Absolute is picked.
        Me.RadioButtonAbsolute_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Anchor used by GetImage to place the source image; it is shared by the combo box, the anchor
    ''' control and UpdateAnchor.
    ''' </summary>
    Private alignment As ContentAlignment = ContentAlignment.TopLeft
    ' The image's size, whose ratio the aspect box keeps, and the flag that stops the width and
    ' height handlers from answering each other's change.
    Private imageSize As Size
    Private aspectLocked As Boolean = False

    Private Sub UpdateAnchor()
        ' Setting SelectedIndex below re-enters this method through the combo handler, so this
        ' flag makes nested calls return at once and each change updates both views only once.
        Static noStack As Boolean = False
        If noStack Then
            Exit Sub
        End If
        noStack = True
        Me.AnchorControl1.setAlignment(Me.alignment)
        ' Indexes run row by row, with TopLeft as 0 and BottomRight as 8. This order must match
        ' the inverse mapping in ComboBoxAnchor_SelectedIndexChanged.
        Select Case Me.alignment
            Case ContentAlignment.TopLeft
                Me.ComboBoxAnchor.SelectedIndex = 0
                Exit Select
            Case ContentAlignment.TopCenter
                Me.ComboBoxAnchor.SelectedIndex = 1
                Exit Select
            Case ContentAlignment.TopRight
                Me.ComboBoxAnchor.SelectedIndex = 2
                Exit Select
            Case ContentAlignment.MiddleLeft
                Me.ComboBoxAnchor.SelectedIndex = 3
                Exit Select
            Case ContentAlignment.MiddleCenter
                Me.ComboBoxAnchor.SelectedIndex = 4
                Exit Select
            Case ContentAlignment.MiddleRight
                Me.ComboBoxAnchor.SelectedIndex = 5
                Exit Select
            Case ContentAlignment.BottomLeft
                Me.ComboBoxAnchor.SelectedIndex = 6
                Exit Select
            Case ContentAlignment.BottomCenter
                Me.ComboBoxAnchor.SelectedIndex = 7
                Exit Select
            Case ContentAlignment.BottomRight
                Me.ComboBoxAnchor.SelectedIndex = 8
                Exit Select
        End Select
        noStack = False
    End Sub

    Private Sub ComboBoxAnchor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxAnchor.SelectedIndexChanged
        ' Any index outside 0 to 8, such as -1 for no selection, leaves alignment unchanged, and
        ' UpdateAnchor then reselects the index for the current anchor.
        Select Case Me.ComboBoxAnchor.SelectedIndex
            Case 0
                Me.alignment = ContentAlignment.TopLeft
                Exit Select
            Case 1
                Me.alignment = ContentAlignment.TopCenter
                Exit Select
            Case 2
                Me.alignment = ContentAlignment.TopRight
                Exit Select
            Case 3
                Me.alignment = ContentAlignment.MiddleLeft
                Exit Select
            Case 4
                Me.alignment = ContentAlignment.MiddleCenter
                Exit Select
            Case 5
                Me.alignment = ContentAlignment.MiddleRight
                Exit Select
            Case 6
                Me.alignment = ContentAlignment.BottomLeft
                Exit Select
            Case 7
                Me.alignment = ContentAlignment.BottomCenter
                Exit Select
            Case 8
                Me.alignment = ContentAlignment.BottomRight
                Exit Select
        End Select
        Me.UpdateAnchor()
    End Sub

    Private Sub AnchorControl1_AnchorChanged(sender As Object, e As EventArgs) Handles AnchorControl1.AnchorChanged
        ' The anchor control's pick is copied into the field first, so UpdateAnchor can then move
        ' the combo box to the matching index.
        Me.alignment = AnchorControl1.getAlignment()
        Me.UpdateAnchor()
    End Sub

    Private Sub CheckBoxAspect_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAspect.CheckedChanged
        If Me.CheckBoxAspect.Checked Then
            ' Checking the box makes the width the master: for an 800x600 image with width 400,
            ' the height becomes 300.
            Me.NumericUpDownWidth_ValueChanged(sender, e)
        End If
    End Sub

    Private Sub NumericUpDownWidth_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownWidth.ValueChanged
        If Me.CheckBoxAspect.Checked AndAlso Not Me.aspectLocked Then
            Me.aspectLocked = True
            ' For an 800x600 image, a width of 1000 gives 1000*600/800 = 750. Decimal Math.Round
            ' rounds halves to even, and the result is capped at the height box's Maximum.
            Me.NumericUpDownHeight.Value = Math.Min(Math.Round(Me.NumericUpDownWidth.Value * Me.imageSize.Height / Me.imageSize.Width), Me.NumericUpDownHeight.Maximum)
            Me.aspectLocked = False
        End If
    End Sub

    ''' <summary>
    ''' The width and height handlers set each other at the image's ratio. The flag stops each
    ''' from answering the other's change, so a typed value is not rounded back.
    ''' </summary>
    Private Sub NumericUpDownHeight_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownHeight.ValueChanged
        If Me.CheckBoxAspect.Checked AndAlso Not Me.aspectLocked Then
            Me.aspectLocked = True
            ' For an 800x600 image, a height of 300 gives a width of 400. The width handler this
            ' triggers returns at once because aspectLocked is set.
            Me.NumericUpDownWidth.Value = Math.Min(Math.Round(Me.NumericUpDownHeight.Value * Me.imageSize.Width / Me.imageSize.Height), Me.NumericUpDownWidth.Maximum)
            Me.aspectLocked = False
        End If
    End Sub

    Public Function GetImage(sourceImage As Image) As Image
        ' Percentage mode scales the passed image's own size, not the imageSize field captured in
        ' the constructor.
        Dim canvasSize As Size = New Size(sourceImage.Width, sourceImage.Height)
        If Me.RadioButtonPercentage.Checked Then
            ' For example, 640 at 150% gives 960. A 1 px side at 50% gives 0.5, which rounds to
            ' even as 0 and is then raised to 1 below.
            canvasSize.Width = CInt(Math.Round(New Decimal(canvasSize.Width) * Me.NumericUpDownPercentage.Value / 100))
            canvasSize.Height = CInt(Math.Round(New Decimal(canvasSize.Height) * Me.NumericUpDownPercentage.Value / 100))
        Else
            canvasSize.Width = CInt(Me.NumericUpDownWidth.Value)
            canvasSize.Height = CInt(Me.NumericUpDownHeight.Value)
        End If
        ' The canvas is kept within 1 to 5000 on each side, so the Bitmap constructor never gets a
        ' zero or negative size.
        canvasSize.Width = Math.Max(1, canvasSize.Width)
        canvasSize.Height = Math.Max(1, canvasSize.Height)
        canvasSize.Height = Math.Min(canvasSize.Height, 5000)
        canvasSize.Width = Math.Min(canvasSize.Width, 5000)

        ' Canvas areas the source does not cover keep the new bitmap's initial pixels.
        Dim bitmap As Bitmap = New Bitmap(canvasSize.Width, canvasSize.Height)
        Dim graphic As Graphics = Graphics.FromImage(bitmap)
        ' The source is drawn at its own pixel size, because width and height are passed
        ' explicitly. Centre offsets use integer division. A smaller canvas gives negative offsets
        ' that crop: a source 800 wide on a canvas 500 wide with TopCenter starts at -150, losing
        ' 150 px on each side.
        Select Case Me.alignment
            Case ContentAlignment.TopLeft
                graphic.DrawImage(sourceImage, 0, 0, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.TopCenter
                graphic.DrawImage(sourceImage, (canvasSize.Width - sourceImage.Width) \ 2, 0, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.TopRight
                graphic.DrawImage(sourceImage, canvasSize.Width - sourceImage.Width, 0, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.MiddleLeft
                graphic.DrawImage(sourceImage, 0, (canvasSize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.MiddleCenter
                graphic.DrawImage(sourceImage, (canvasSize.Width - sourceImage.Width) \ 2, (canvasSize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.MiddleRight
                graphic.DrawImage(sourceImage, canvasSize.Width - sourceImage.Width, (canvasSize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.BottomLeft
                graphic.DrawImage(sourceImage, 0, canvasSize.Height - sourceImage.Height, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.BottomCenter
                graphic.DrawImage(sourceImage, (canvasSize.Width - sourceImage.Width) \ 2, canvasSize.Height - sourceImage.Height, sourceImage.Width, sourceImage.Height)
                Exit Select
            Case ContentAlignment.BottomRight
                graphic.DrawImage(sourceImage, canvasSize.Width - sourceImage.Width, canvasSize.Height - sourceImage.Height, sourceImage.Width, sourceImage.Height)
                Exit Select
        End Select
        ' Only the Graphics is disposed here; the caller receives the bitmap and is responsible
        ' for it.
        graphic.Dispose()
        Return bitmap
    End Function

    Private Sub RadioButtonPercentage_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonPercentage.CheckedChanged
        ' The percentage box is usable only while its mode is selected.
        Me.NumericUpDownPercentage.Enabled = Me.RadioButtonPercentage.Checked
    End Sub

    Private Sub RadioButtonAbsolute_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAbsolute.CheckedChanged
        ' Width, height and the aspect box follow the Absolute button, so only one mode's inputs
        ' are enabled at a time.
        Me.NumericUpDownWidth.Enabled = Me.RadioButtonAbsolute.Checked
        Me.NumericUpDownHeight.Enabled = Me.RadioButtonAbsolute.Checked
        Me.CheckBoxAspect.Enabled = Me.RadioButtonAbsolute.Checked
    End Sub
End Class
