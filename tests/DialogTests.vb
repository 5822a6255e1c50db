Imports System.Drawing.Printing
Imports TelsaRen.PrintScreen

Public Class DialogTests

    Private Shared Function FilledImage(ByVal width As Integer, ByVal height As Integer, ByVal colour As Color) As Bitmap
        Dim img As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(img)
            g.Clear(colour)
        End Using
        Return img
    End Function

    ''' <summary>
    ''' Where an image drawn at the anchor lands on the canvas: the top-left corner of its part.
    ''' </summary>
    Private Shared Sub AssertPlaced(ByVal canvas As Bitmap, ByVal x As Integer, ByVal y As Integer)
        Assert.Equal(Color.Red.ToArgb(), canvas.GetPixel(x, y).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), canvas.GetPixel(x + 1, y + 1).ToArgb())
        Assert.Equal(0, canvas.GetPixel((x + 2) Mod canvas.Width, (y + 2) Mod canvas.Height).A)
    End Sub

    <Fact>
    Public Sub CanvasSizeDialogPlacesTheImageAtEachAnchorOfThePickerAndTheList()
        Dim source As Bitmap = FilledImage(2, 2, Color.Red)
        Dim dlg As New ImageResizeDialog(source)
        dlg.Show()
        ' The dialog starts at the top left, whatever the picker's designer value was.
        Assert.Equal(0, dlg.AnchorComboBox.SelectedIndex)
        Assert.Equal(ContentAlignment.TopLeft, dlg.AnchorPicker.getAlignment())
        dlg.RadioButtonAbsolute.Checked = True
        dlg.NumericUpDownWidth.Value = 6
        dlg.NumericUpDownHeight.Value = 4
        Dim buttons() As Button = {dlg.AnchorPicker.Button1, dlg.AnchorPicker.Button2, dlg.AnchorPicker.Button3, dlg.AnchorPicker.Button4, dlg.AnchorPicker.Button5, dlg.AnchorPicker.Button6, dlg.AnchorPicker.Button7, dlg.AnchorPicker.Button8, dlg.AnchorPicker.Button9}
        Dim alignments() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight, ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
        ' The 2 by 2 image lands at column 0, 2 or 4 and row 0, 1 or 2 of the 6 by 4 canvas.
        For i As Integer = 0 To 8
            Dim x As Integer = (i Mod 3) * 2
            Dim y As Integer = i \ 3
            buttons(i).PerformClick()
            Assert.Equal(i, dlg.AnchorComboBox.SelectedIndex)
            AssertPlaced(dlg.ResizeImage(source), x, y)

            dlg.AnchorComboBox.SelectedIndex = 8 - i
            dlg.AnchorComboBox.SelectedIndex = i
            Assert.Equal(alignments(i), dlg.AnchorPicker.getAlignment())
            AssertPlaced(dlg.ResizeImage(source), x, y)
        Next
        ' Only the chosen button and its neighbours show an image.
        Assert.NotNull(dlg.AnchorPicker.Button9.Image)
        Assert.Null(dlg.AnchorPicker.Button1.Image)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub CanvasSizeDialogSizesByPercentageOrAbsoluteKeepingTheAspect()
        ' Wider than the 5000 the size boxes hold: the dialog still opens.
        Dim source As Bitmap = FilledImage(6000, 40, Color.Red)
        Dim dlg As New ImageResizeDialog(source)
        dlg.Show()
        Assert.False(dlg.NumericUpDownWidth.Enabled)
        dlg.NumericUpDownPercentage.Value = 50
        Assert.Equal(New Size(3000, 20), dlg.ResizeImage(source).Size)

        dlg.RadioButtonAbsolute.Checked = True
        Assert.False(dlg.NumericUpDownPercentage.Enabled)
        dlg.NumericUpDownWidth.Value = 30
        dlg.NumericUpDownHeight.Value = 10
        Assert.Equal(New Size(30, 10), dlg.ResizeImage(source).Size)
        ' The image is 150 times as wide as high; a typed side is not rounded back by the other.
        dlg.NumericUpDownWidth.Value = 300
        dlg.CheckBoxAspect.Checked = True
        Assert.Equal(New Size(300, 2), dlg.ResizeImage(source).Size)
        dlg.NumericUpDownHeight.Value = 4
        Assert.Equal(New Size(600, 4), dlg.ResizeImage(source).Size)
        dlg.NumericUpDownWidth.Value = 301
        Assert.Equal(New Size(301, 2), dlg.ResizeImage(source).Size)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub ResizeDialogScalesTheImageByPercentageOrAbsoluteSize()
        Dim source As Bitmap = FilledImage(10, 4, Color.Red)
        Using g As Graphics = Graphics.FromImage(source)
            g.FillRectangle(Brushes.Blue, 5, 0, 5, 4)
        End Using
        Dim dlg As New ImageScaleDialog(source)
        dlg.Show()
        dlg.NumericUpDownPercentage.Value = 200
        dlg.ComboBoxResampling.SelectedIndex = 3
        Dim result As Bitmap = dlg.ResizeImage(source)
        Assert.Equal(New Size(20, 8), result.Size)
        Assert.Equal(Color.Red.ToArgb(), result.GetPixel(4, 4).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(15, 4).ToArgb())

        dlg.RadioButtonAbsolute.Checked = True
        dlg.NumericUpDownWidth.Value = 7
        dlg.NumericUpDownHeight.Value = 3
        Assert.Equal(New Size(7, 3), dlg.ResizeImage(source).Size)
        dlg.CheckBoxAspect.Checked = True
        dlg.NumericUpDownWidth.Value = 25
        Assert.Equal(New Size(25, 10), dlg.ResizeImage(source).Size)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub ResizeDialogKeepsEachSideBetween1And5000()
        Dim source As Bitmap = FilledImage(6000, 20, Color.Red)
        Dim dlg As New ImageScaleDialog(source)
        dlg.Show()
        Assert.Equal(New Size(5000, 20), dlg.ResizeImage(source).Size)
        dlg.NumericUpDownPercentage.Value = 0
        Assert.Equal(New Size(1, 1), dlg.ResizeImage(source).Size)
        dlg.Close()
    End Sub

    <Fact>
    Public Sub PrintedPageShowsTheImageShrunkToTheMargins()
        Dim doc As New ImagePrintDocument(FilledImage(1600, 900, Color.Black))
        Dim margins As Rectangle
        AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs) margins = e.MarginBounds
        Dim controller As New PreviewPrintController()
        doc.PrintController = controller
        doc.Print()
        Dim pages() As PreviewPageInfo = controller.GetPreviewPageInfo()
        Assert.Single(pages)
        Dim page As Bitmap = CType(pages(0).Image, Bitmap)
        ' The image is as wide as the margins and keeps its 16 to 9 shape.
        Dim bottom As Integer = margins.Top + CInt(margins.Width * 900 / 1600)
        Assert.Equal(Color.Black.ToArgb(), page.GetPixel(margins.Left + 2, margins.Top + 2).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), page.GetPixel(margins.Right - 3, bottom - 3).ToArgb())
        Assert.Equal(Color.White.ToArgb(), page.GetPixel(margins.Right + 2, margins.Top + 2).ToArgb())
        Assert.Equal(Color.White.ToArgb(), page.GetPixel(margins.Left + 2, bottom + 2).ToArgb())
        doc.Dispose()
    End Sub

End Class
