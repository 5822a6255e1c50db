' Sets up a dialog that collects a target size, either as a percentage or as an absolute width and
' height, and then resizes an image to that size with a chosen interpolation. The constructor
' fills the width and height boxes from the image, capping each at 5000. While the aspect lock is
' on, the paired change handlers keep the two boxes at the image's ratio, using a shared flag so
' they don't answer each other. ResizeImage reads the controls at the moment it is called.
Imports System.Drawing.Drawing2D

Public Class ImageScaleDialog
    Private alignment As ContentAlignment = ContentAlignment.TopLeft
    ' The image's size, whose ratio the lock keeps, and the flag that stops the width and height
    ' handlers from answering each other's change.
    Private imageSize As Size
    Private aspectLocked As Boolean = False

    Public Sub New(ByVal image As Image)
        Me.InitializeComponent()
        Me.imageSize = image.Size
        ' init with original size
        Me.NumericUpDownHeight.Value = Math.Min(image.Height, 5000)
        Me.NumericUpDownWidth.Value = Math.Min(image.Width, 5000)
        ' Called directly so the absolute-size controls start enabled or disabled to match the
        ' radio button's initial state, without waiting for a change event.
        Me.RadioButtonAbsolute_CheckedChanged(Nothing, Nothing)
        ' Index 0 selects bicubic interpolation in ResizeImage.
        Me.ComboBoxResampling.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Turning the lock on sets the height from the width at the image's ratio.
    ''' </summary>
    Private Sub CheckBoxAspect_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxAspect.CheckedChanged
        If Me.CheckBoxAspect.Checked Then
            ' The height is always derived from the width here, never the reverse.
            Me.NumericUpDownWidth_ValueChanged(sender, e)
        End If
    End Sub

    Private Sub NumericUpDownWidth_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDownWidth.ValueChanged
        If Me.CheckBoxAspect.Checked AndAlso Not Me.aspectLocked Then
            ' The flag stops the height handler from rounding the width back.
            Me.aspectLocked = True
            ' For example, an 800x600 image with width 400 gives a height of 400*600/800 = 300.
            ' Capping at Maximum keeps the Value setter from throwing.
            Me.NumericUpDownHeight.Value = Math.Min(Math.Round(Me.NumericUpDownWidth.Value * Me.imageSize.Height / Me.imageSize.Width), Me.NumericUpDownHeight.Maximum)
            Me.aspectLocked = False
        End If
    End Sub

    Private Sub NumericUpDownHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDownHeight.ValueChanged
        If Me.CheckBoxAspect.Checked AndAlso Not Me.aspectLocked Then
            Me.aspectLocked = True
            ' This mirrors the width handler: a height of 300 on an 800x600 image gives a width of
            ' 400.
            Me.NumericUpDownWidth.Value = Math.Min(Math.Round(Me.NumericUpDownHeight.Value * Me.imageSize.Width / Me.imageSize.Height), Me.NumericUpDownWidth.Maximum)
            Me.aspectLocked = False
        End If
    End Sub

    Private Sub RadioButtonPercentage_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonPercentage.CheckedChanged
        Me.NumericUpDownPercentage.Enabled = Me.RadioButtonPercentage.Checked
    End Sub

    Private Sub RadioButtonAbsolute_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonAbsolute.CheckedChanged
        Me.NumericUpDownWidth.Enabled = Me.RadioButtonAbsolute.Checked
        Me.NumericUpDownHeight.Enabled = Me.RadioButtonAbsolute.Checked
        Me.CheckBoxAspect.Enabled = Me.RadioButtonAbsolute.Checked
    End Sub

    Public Function ResizeImage(ByVal image As Image) As Image
        ' Calculate the new image size
        Dim size As New Size(image.Width, image.Height)
        Dim max As Integer = 5000
        Dim resultBitmap As Bitmap
        Dim resultRect As Rectangle
        Dim resultGraphic As Graphics

        '计算大小
        If Me.RadioButtonPercentage.Checked Then
            ' percentage
            size.Width = Convert.ToInt32(CDec(size.Width) * Me.NumericUpDownPercentage.Value / CDec(100))
            size.Height = Convert.ToInt32(CDec(size.Height) * Me.NumericUpDownPercentage.Value / CDec(100))
        Else
            ' absolute
            size.Width = Convert.ToInt32(Me.NumericUpDownWidth.Value)
            size.Height = Convert.ToInt32(Me.NumericUpDownHeight.Value)
        End If

        ' Bitmap needs positive dimensions. A 1-pixel side at 10% rounds to 0, so it is raised to
        ' 1.
        size.Width = Math.Max(1, size.Width)
        size.Height = Math.Max(1, size.Height)

        'size图片
        size.Height = Math.Min(size.Height, max)
        size.Width = Math.Min(size.Width, max)
        resultRect = New Rectangle(0, 0, size.Width, size.Height)
        resultBitmap = New Bitmap(resultRect.Width, resultRect.Height)

        resultGraphic = Graphics.FromImage(resultBitmap)
        ' Indexes 0 and 1 both give bicubic. Any other index leaves the Graphics default.
        Select Case Me.ComboBoxResampling.SelectedIndex
            Case 0, 1
                resultGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
                Exit Select
            Case 2
                resultGraphic.InterpolationMode = InterpolationMode.HighQualityBilinear
                Exit Select
            Case 3
                resultGraphic.InterpolationMode = InterpolationMode.NearestNeighbor
                Exit Select
        End Select

        ' The whole source is stretched to fill the bitmap, so a size that ignores the image's
        ' ratio distorts it.
        resultGraphic.DrawImage(image, 0, 0, resultBitmap.Width, resultBitmap.Height)
        resultGraphic.Dispose()
        ' The returned bitmap belongs to the caller, and the source image is left undisposed.
        Return resultBitmap
    End Function

End Class
