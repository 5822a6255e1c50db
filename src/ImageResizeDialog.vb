''' <summary>
''' Lets the user pick a new canvas size for an image, either as a percentage or as an absolute
''' width and height, and where the image sits on that canvas. AnchorValue holds the anchor: the
''' combo box and AnchorPicker both write it, and ChangeAnchor copies it back to both while guarding
''' against re-entering itself. ImageSize and AspectLocked can tie the width and height boxes to the
''' image's ratio. ResizeImage reads the mode, sizes and anchor, then draws the source unscaled onto
''' a new bitmap, so the image is padded or cropped rather than stretched.
''' </summary>
Public NotInheritable Class ImageResizeDialog
    ''' <summary>
    ''' Shared anchor state, read by ResizeImage. ChangeAnchor keeps the combo box and the picker in
    ''' step with it. It starts at TopLeft, which matches combo index 0.
    ''' </summary>
    Dim AnchorValue As System.Drawing.ContentAlignment = Drawing.ContentAlignment.TopLeft
    ' The image's size, whose ratio the aspect box keeps, and the flag that stops the width and
    ' height handlers from answering each other's change.
    Dim ImageSize As Drawing.Size
    Dim AspectLocked As Boolean = False
    Public Sub New(ByVal img As Drawing.Image)
        InitializeComponent()
        ' Stored before either box is set, because setting a box fires its ValueChanged handler,
        ' and that handler divides by this size when the aspect box is ticked.
        ImageSize = img.Size
        ' Both values are capped at 5000, the same ceiling ResizeImage applies.
        NumericUpDownHeight.Value = Math.Min(img.Height, 5000)
        NumericUpDownWidth.Value = Math.Min(img.Width, 5000)
        ' Pushes the starting TopLeft anchor to the picker and the combo box.
        ChangeAnchor()
        ' Called directly so the absolute controls' enabled state matches that radio button before
        ' any user change.
        RadioButtonAbsolute_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub AnchorComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnchorComboBox.SelectedIndexChanged
        ' Indices 0 to 8 run row by row from top-left to bottom-right, the same order ChangeAnchor
        ' writes back. Any other index leaves AnchorValue unchanged, and ChangeAnchor then
        ' reselects the matching item.
        Select Case AnchorComboBox.SelectedIndex
            Case 0
                AnchorValue = Drawing.ContentAlignment.TopLeft
            Case 1
                AnchorValue = Drawing.ContentAlignment.TopCenter
            Case 2
                AnchorValue = Drawing.ContentAlignment.TopRight
            Case 3
                AnchorValue = Drawing.ContentAlignment.MiddleLeft
            Case 4
                AnchorValue = Drawing.ContentAlignment.MiddleCenter
            Case 5
                AnchorValue = Drawing.ContentAlignment.MiddleRight
            Case 6
                AnchorValue = Drawing.ContentAlignment.BottomLeft
            Case 7
                AnchorValue = Drawing.ContentAlignment.BottomCenter
            Case 8
                AnchorValue = Drawing.ContentAlignment.BottomRight
        End Select
        ChangeAnchor()
    End Sub
    Private Sub ChangeAnchor()
        ' Static so the flag lasts between calls. Setting SelectedIndex below raises
        ' SelectedIndexChanged, whose handler calls back in here, and the flag makes that inner
        ' call return at once instead of recursing.
        Static locked As Boolean = False
        If locked Then Return
        locked = True
        AnchorPicker.setAlignment(AnchorValue)
        Select Case AnchorValue
            Case Drawing.ContentAlignment.TopLeft
                AnchorComboBox.SelectedIndex = 0
            Case Drawing.ContentAlignment.TopCenter
                AnchorComboBox.SelectedIndex = 1
            Case Drawing.ContentAlignment.TopRight
                AnchorComboBox.SelectedIndex = 2
            Case Drawing.ContentAlignment.MiddleLeft
                AnchorComboBox.SelectedIndex = 3
            Case Drawing.ContentAlignment.MiddleCenter
                AnchorComboBox.SelectedIndex = 4
            Case Drawing.ContentAlignment.MiddleRight
                AnchorComboBox.SelectedIndex = 5
            Case Drawing.ContentAlignment.BottomLeft
                AnchorComboBox.SelectedIndex = 6
            Case Drawing.ContentAlignment.BottomCenter
                AnchorComboBox.SelectedIndex = 7
            Case Drawing.ContentAlignment.BottomRight
                AnchorComboBox.SelectedIndex = 8
        End Select
        locked = False
    End Sub

    Private Sub AnchorPicker_AnchorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnchorPicker.AnchorChanged
        ' The picker's choice becomes the shared value, and ChangeAnchor then shows it in the
        ' combo box.
        AnchorValue = AnchorPicker.getAlignment()
        ChangeAnchor()
    End Sub

    Private Sub CheckBoxAspect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAspect.CheckedChanged
        If (CheckBoxAspect.Checked) Then
            ' Reuses the width handler so that ticking the box snaps the height to the width at
            ' the image's ratio. Unticking changes nothing.
            NumericUpDownWidth_ValueChanged(sender, e)
        End If
    End Sub

    Private Sub NumericUpDownWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownWidth.ValueChanged
        ' Height follows at the image's ratio, rounded and kept within its box. The lock stops the
        ' height handler from rounding the width back.
        If (CheckBoxAspect.Checked) AndAlso Not AspectLocked Then
            AspectLocked = True
            ' Example: a 4x3 image with width 6 gives 4.5, which Math.Round on a Decimal takes to
            ' the even 4. Width 2 gives 1.5, which rounds to 2.
            NumericUpDownHeight.Value = Math.Min(Math.Round(NumericUpDownWidth.Value * ImageSize.Height / ImageSize.Width), NumericUpDownHeight.Maximum)
            AspectLocked = False
        End If
    End Sub

    Private Sub NumericUpDownHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownHeight.ValueChanged
        If (CheckBoxAspect.Checked) AndAlso Not AspectLocked Then
            AspectLocked = True
            ' Mirror of the width handler: the width follows the height at the image's ratio, and
            ' the lock stops the width handler from recomputing the height.
            NumericUpDownWidth.Value = Math.Min(Math.Round(NumericUpDownHeight.Value * ImageSize.Width / ImageSize.Height), NumericUpDownWidth.Maximum)
            AspectLocked = False
        End If
    End Sub
    Public Function ResizeImage(ByVal sourceImage As Drawing.Image) As Drawing.Image
        Dim graph As Drawing.Graphics
        Dim bitmap As Drawing.Bitmap
        Dim newsize As New Drawing.Size(sourceImage.Width, sourceImage.Height)
        If (RadioButtonPercentage.Checked) Then
            ' CInt rounds halves to even, so 333 pixels at 50 percent is 166.5, which becomes 166.
            newsize.Width = CInt(newsize.Width * NumericUpDownPercentage.Value / 100)
            newsize.Height = CInt(newsize.Height * NumericUpDownPercentage.Value / 100)
        Else
            newsize.Width = CInt(NumericUpDownWidth.Value)
            newsize.Height = CInt(NumericUpDownHeight.Value)
        End If
        ' Each side is clamped to between 1 and 5000, so a zero percentage or a tiny value still
        ' yields a bitmap of at least 1x1.
        newsize.Width = Math.Max(1, newsize.Width)
        newsize.Height = Math.Max(1, newsize.Height)
        newsize.Height = Math.Min(newsize.Height, 5000)
        newsize.Width = Math.Min(newsize.Width, 5000)
        bitmap = New Drawing.Bitmap(newsize.Width, newsize.Height)
        graph = Drawing.Graphics.FromImage(bitmap)
        Select Case AnchorValue
            Case Drawing.ContentAlignment.TopLeft
                ' Each case passes the source's own width and height, so the image is drawn at its
                ' pixel size and never stretched to the new canvas.
                graph.DrawImage(sourceImage, 0, 0, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.TopCenter
                ' Centred offsets use integer division. When the canvas is smaller they go
                ' negative and the overflow is cut evenly: a canvas of 200 and a source of 300
                ' give -50, dropping 50 pixels from each side.
                graph.DrawImage(sourceImage, (newsize.Width - sourceImage.Width) \ 2, 0, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.TopRight
                ' Right and bottom anchors line up the far edges, so a smaller canvas keeps only
                ' the right or bottom part of the image.
                graph.DrawImage(sourceImage, newsize.Width - sourceImage.Width, 0, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.MiddleLeft
                graph.DrawImage(sourceImage, 0, (newsize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.MiddleCenter
                graph.DrawImage(sourceImage, (newsize.Width - sourceImage.Width) \ 2, (newsize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.MiddleRight
                graph.DrawImage(sourceImage, newsize.Width - sourceImage.Width, (newsize.Height - sourceImage.Height) \ 2, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.BottomLeft
                graph.DrawImage(sourceImage, 0, newsize.Height - sourceImage.Height, sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.BottomCenter
                graph.DrawImage(sourceImage, (newsize.Width - sourceImage.Width) \ 2, (newsize.Height - sourceImage.Height), sourceImage.Width, sourceImage.Height)
            Case Drawing.ContentAlignment.BottomRight
                graph.DrawImage(sourceImage, newsize.Width - sourceImage.Width, (newsize.Height - sourceImage.Height), sourceImage.Width, sourceImage.Height)
        End Select
        ' Releases the drawing surface once drawing is done; the bitmap itself is returned.
        graph.Dispose()
        ' The caller owns the new bitmap; sourceImage is left as passed.
        Return bitmap
    End Function

    Private Sub RadioButtonPercentage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPercentage.CheckedChanged
        ' Only the percentage box is toggled here; the absolute controls follow the other radio
        ' button's handler.
        NumericUpDownPercentage.Enabled = RadioButtonPercentage.Checked
    End Sub

    Private Sub RadioButtonAbsolute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAbsolute.CheckedChanged
        ' Width, height and the aspect box can be used only in absolute mode.
        NumericUpDownWidth.Enabled = RadioButtonAbsolute.Checked
        NumericUpDownHeight.Enabled = RadioButtonAbsolute.Checked
        CheckBoxAspect.Enabled = RadioButtonAbsolute.Checked
    End Sub

End Class
