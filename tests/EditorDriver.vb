Imports System.Reflection
Imports TelsaRen.PrintScreen

''' <summary>
''' Opens the image editor as the program does and feeds its control the mouse and key events that
''' Windows Forms would raise, at image coordinates (zoom 1, no scrolling).
''' </summary>
Friend Module EditorDriver

    Public Function OpenEditor(ByVal width As Integer, ByVal height As Integer, ByVal fill As Color) As ImageEditorForm
        Dim image As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(image)
            g.Clear(fill)
        End Using
        Dim form As ImageEditorForm
        Using watcher As New MessageBoxWatcher()
            form = New ImageEditorForm(image)
            form.Show()
            Application.DoEvents()
        End Using
        Return form
    End Function

    ''' <summary>
    ''' Calls one of a control's protected event methods, as Windows Forms does on input.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Private Function MouseAt(ByVal button As MouseButtons, ByVal p As Point) As MouseEventArgs
        Return New MouseEventArgs(button, 1, p.X + 8, p.Y + 8, 0)
    End Function

    Public Sub Drag(ByVal editor As Control, ByVal fromPoint As Point, ByVal toPoint As Point)
        Raise(editor, "OnMouseDown", MouseAt(MouseButtons.Left, fromPoint))
        Raise(editor, "OnMouseMove", MouseAt(MouseButtons.Left, New Point((fromPoint.X + toPoint.X) \ 2, (fromPoint.Y + toPoint.Y) \ 2)))
        Raise(editor, "OnMouseMove", MouseAt(MouseButtons.Left, toPoint))
        Raise(editor, "OnMouseUp", MouseAt(MouseButtons.Left, toPoint))
    End Sub

    Public Sub Click(ByVal editor As Control, ByVal p As Point)
        Raise(editor, "OnMouseDown", MouseAt(MouseButtons.Left, p))
        Raise(editor, "OnMouseUp", MouseAt(MouseButtons.Left, p))
    End Sub

    Public Sub PressKey(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Public Sub TypeText(ByVal target As Control, ByVal text As String)
        For Each c As Char In text
            Raise(target, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    ''' <summary>
    ''' Draws a red filled rectangle with a black outline and leaves the select tool chosen.
    ''' </summary>
    Public Sub DrawRedBox(ByVal editor As ImageEditor, ByVal fromPoint As Point, ByVal toPoint As Point)
        editor.Antialias = False
        editor.ColorPrimary = Color.Black
        editor.ColorSecondary = Color.Red
        editor.ToolMode = ImageEditor.EditorTool.Shape
        editor.ShapeType = ImageEditor.ShapeKind.FilledRectangle
        Drag(editor, fromPoint, toPoint)
        editor.ToolMode = ImageEditor.EditorTool.Select
    End Sub

    Public Function PixelAt(ByVal editor As ImageEditor, ByVal x As Integer, ByVal y As Integer) As Color
        Using image As Bitmap = DirectCast(editor.CanvasImage, Bitmap)
            Return image.GetPixel(x, y)
        End Using
    End Function

End Module
