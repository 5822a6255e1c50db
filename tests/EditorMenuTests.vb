Imports System.IO
Imports TelsaRen.PrintScreen

Public Class EditorMenuTests

    <Fact>
    Public Sub CanvasSizeAndResizeReplaceTheImageWithUndo()
        Dim form As ImageEditorForm = OpenEditor(100, 80, Color.White)
        Dim editor As ImageEditor = form.ImageEditControl1
        Using driver As New ModalDriver(Of ImageResizeDialog)(
            Sub(dlg)
                dlg.RadioButtonAbsolute.Checked = True
                dlg.NumericUpDownWidth.Value = 150
                dlg.NumericUpDownHeight.Value = 60
                dlg.ConfirmButton.PerformClick()
            End Sub)
            form.MenuItemImageCanvasSize.PerformClick()
        End Using
        Assert.Equal(New Size(150, 60), editor.ImageSize)
        Assert.Equal("150, 60", form.ToolStripStatusLabelImageSize.Text)

        ' A moved selection is resized with the image and does not float on at its old place.
        DrawRedBox(editor, New Point(0, 0), New Point(20, 20))
        Drag(editor, New Point(0, 0), New Point(20, 20))
        Drag(editor, New Point(10, 10), New Point(50, 30))
        Using driver As New ModalDriver(Of ImageScaleDialog)(
            Sub(dlg)
                dlg.NumericUpDownPercentage.Value = 50
                dlg.ButtonOK.PerformClick()
            End Sub)
            form.MenuItemImageResize.PerformClick()
        End Using
        Assert.Equal(New Size(75, 30), editor.ImageSize)
        editor.CommitTempLayer()
        Assert.NotEqual(Color.Red.ToArgb(), PixelAt(editor, 50, 25).ToArgb())
        editor.Undo()
        Assert.Equal(New Size(150, 60), editor.ImageSize)
        form.Close()
    End Sub

    <Fact>
    Public Sub CopyAllPutsTheImageOnTheClipboardAndEndsTheEditor()
        Dim form As ImageEditorForm = OpenEditor(40, 30, Color.White)
        Clipboard.Clear()
        form.ToolStripButtonCopyAll.PerformClick()
        Assert.True(Clipboard.ContainsImage())
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub EmailHandsTheImageToTheMailProgram()
        Dim form As ImageEditorForm = OpenEditor(40, 30, Color.White)
        Directory.CreateDirectory(MailClient.MailApplication.Folder)
        Dim before() As String = Directory.GetDirectories(MailClient.MailApplication.Folder)
        form.MenuItemFileEmail.PerformClick()
        Dim kept As String = Directory.GetDirectories(MailClient.MailApplication.Folder).Except(before).Single()
        Using image As Image = Image.FromFile(Directory.GetFiles(kept).Single(Function(f) Not f.EndsWith("Body.txt")))
            Assert.Equal(New Size(40, 30), image.Size)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub SaveShowsTheCodesOwnMessageUnderThePlaceholderFilter()
        Dim form As ImageEditorForm = OpenEditor(40, 30, Color.White)
        Using watcher As New MessageBoxWatcher()
            form.MenuItemFileSave.PerformClick()
            Assert.Equal({ResourceStrings.GetStringResource17()}, watcher.Texts)
        End Using
        Assert.False(form.IsDisposed)
        form.MenuItemFileCancel.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub HelpMenuOpensAboutAndLicence()
        Dim form As ImageEditorForm = OpenEditor(40, 30, Color.White)
        Using driver As New ModalDriver(Of AboutDialog)(Sub(dlg) dlg.Close())
            form.MenuItemHelpAbout.PerformClick()
            Assert.True(driver.Opened)
        End Using
        Using driver As New ModalDriver(Of LicenceDialog)(Sub(dlg) dlg.Close())
            form.MenuItemHelpLicence.PerformClick()
            Assert.True(driver.Opened)
        End Using
        form.Close()
    End Sub

End Class
