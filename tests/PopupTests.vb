Imports System.Reflection
Imports TelsaRen.PrintScreen

Public Class PopupTests

    Private Shared Function NewEditor() As ImageEditor
        Dim editor As New ImageEditor()
        editor.CanvasImage = New Bitmap(100, 80)
        editor.Zoom = 1.0R
        Return editor
    End Function

    ''' <summary>
    ''' Hands a left click at point (client coordinates) to the control's own message handling.
    ''' </summary>
    Private Shared Sub Click(ByVal target As Control, ByVal point As Point)
        Dim lParam As New IntPtr((point.Y << 16) Or point.X)
        Send(target, &H201, New IntPtr(1), lParam)
        Send(target, &H202, IntPtr.Zero, lParam)
    End Sub

    ''' <summary>
    ''' Hands a key press to the control's own message handling, as the message loop would.
    ''' </summary>
    Private Shared Sub PressKey(ByVal target As Control, ByVal key As Keys)
        Send(target, &H100, New IntPtr(key), IntPtr.Zero)
        Send(target, &H101, New IntPtr(key), IntPtr.Zero)
    End Sub

    Private Shared Sub Send(ByVal target As Control, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        wndProc.Invoke(target, New Object() {Message.Create(target.Handle, msg, wParam, lParam)})
    End Sub

    ''' <summary>
    ''' Runs the message loop until done is true or five seconds have passed.
    ''' </summary>
    Private Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until done() OrElse watch.ElapsedMilliseconds > 5000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Steps through actions, one on each tick of a 150 ms timer, while ShowPopup runs.
    ''' </summary>
    Private Shared Function ShowWithSteps(ByVal popup As Control, ByVal combos As ComboBox(), ByVal ParamArray steps As Action()) As Integer
        Dim region As New Region(New Rectangle(New Point(200, 200), popup.Size))
        Cursor.Position = New Point(210, 210)
        Dim stepIndex As Integer = 0
        Dim timer As New Timer()
        timer.Interval = 150
        AddHandler timer.Tick, Sub()
                                   If stepIndex < steps.Length Then steps(stepIndex)()
                                   ' Should the pop-up stay open, leaving it ends the test.
                                   If stepIndex > steps.Length + 5 Then Cursor.Position = New Point(700, 700)
                                   stepIndex += 1
                               End Sub
        timer.Start()
        PopupHost.ShowPopup(New Point(200, 200), popup, region, combos)
        timer.Dispose()
        Return stepIndex
    End Function

    <Fact>
    Public Sub SizePopupGivesTheDrawLineAndEraseToolsSizeAntiAliasAndShadow()
        Dim popup As New ZoomControl()
        popup.SetZoomValue(499)
        popup.ToolStripButtonIncrease.PerformClick()
        popup.ToolStripButtonIncrease.PerformClick()
        Assert.Equal(500, popup.GetZoomValue())
        popup.ToolStripButtonDecrease.PerformClick()
        Assert.Equal(499, popup.GetZoomValue())
        popup.ToolStripComboBox1.Text = "12"
        Assert.Equal(12, popup.GetZoomValue())
        popup.CheckBoxAntiAlias.Checked = True
        popup.CheckBoxDropShadow.Checked = True
        Assert.True(popup.IsAntiAliasChecked())
        Assert.True(popup.IsDropShadowChecked())
        popup.ToolStripComboBox1.Text = "x"
        Assert.Equal(1, popup.GetZoomValue())
    End Sub

    <Fact>
    Public Sub ShapePanelButtonsSetTheEditorsShape()
        Dim editor As ImageEditor = NewEditor()
        editor.ShapeType = ImageEditor.ShapeKind.Circle
        Dim popup As New ShapeToolPanel(editor)
        Assert.True(popup.CircleButton.Checked)
        popup.ArrowButton.PerformClick()
        Assert.Equal(ImageEditor.ShapeKind.Arrow, editor.ShapeType)
        Assert.True(popup.ArrowButton.Checked)
        Assert.False(popup.CircleButton.Checked)
        popup.FilledRoundedRectangleButton.PerformClick()
        Assert.Equal(ImageEditor.ShapeKind.FilledRoundedRectangle, editor.ShapeType)
        popup.SetSize(3)
        popup.IncreaseButton.PerformClick()
        popup.AntiAliasCheckBox.Checked = True
        popup.DropShadowCheckBox.Checked = False
        Assert.Equal(4, popup.GetSize())
        Assert.True(popup.GetAntiAlias())
        Assert.False(popup.GetDropShadow())

        ' Digits go into the size box; other printable characters stay out.
        Dim digit As New KeyPressEventArgs("7"c)
        Dim letter As New KeyPressEventArgs("x"c)
        Raise(popup.SizeComboBox.ComboBox, "OnKeyPress", digit)
        Raise(popup.SizeComboBox.ComboBox, "OnKeyPress", letter)
        Assert.False(digit.Handled)
        Assert.True(letter.Handled)
    End Sub

    <Fact>
    Public Sub FontToolbarCombosAndStyleButtonsSetTheEditorsFont()
        Dim editor As ImageEditor = NewEditor()
        editor.Font = New Font(FontFamily.GenericSerif, 10.0!)
        editor.Antialias = False
        Dim popup As New FontFormatToolbar(editor)
        Assert.Equal(FontFamily.GenericSerif.Name, popup.ToolStripFontCombo1.Text)
        Assert.Equal(10.0!, popup.ToolStripFontSizeCombo1.FontSize)

        popup.ToolStripFontCombo1.SelectedItem = FontFamily.GenericSansSerif.Name
        Assert.Equal(FontFamily.GenericSansSerif.Name, editor.Font.Name)
        popup.ToolStripFontSizeCombo1.SelectedItem = 24
        Assert.Equal(24.0!, editor.Font.Size)
        popup.ToolStripFontSizeCombo1.Text = "0"
        Assert.Equal(24.0!, editor.Font.Size)
        popup.ToolStripButtonBold.PerformClick()
        popup.ToolStripButtonUnderline.PerformClick()
        Assert.Equal(FontStyle.Bold Or FontStyle.Underline, editor.Font.Style)
        Assert.Equal(FontFamily.GenericSansSerif.Name, editor.Font.Name)
        popup.CheckBoxAntiAlias.Checked = True
        Assert.True(editor.Antialias)
        PrintScreen.My.Settings.Reload()
    End Sub

    <Fact>
    Public Sub ZoomPopupBoxZoomsTheEditor()
        Dim editor As ImageEditor = NewEditor()
        editor.Zoom = 8.0R
        ' The box stops at 500 percent, but opening the pop-up leaves the zoom alone.
        Dim popup As New ZoomControl(editor)
        Assert.Equal(500, popup.GetZoomValue())
        Assert.Equal(8.0R, editor.Zoom)
        Assert.False(popup.CheckBoxAntiAlias.Visible)

        popup.ToolStripComboBox1.SelectedItem = 50
        Assert.Equal(0.5R, editor.Zoom)
        popup.ToolStripButtonIncrease.PerformClick()
        Assert.Equal(0.51R, editor.Zoom)
        popup.ToolStripComboBox1.Text = "250"
        Assert.Equal(2.5R, editor.Zoom)
    End Sub

    <Fact>
    Public Sub ShowPopupReturnsOnEscapeAndLeavesTheControlToTheCaller()
        Dim popup As New ZoomControl()
        popup.SetZoomValue(7)
        Dim steps As Integer = ShowWithSteps(popup, popup.GetZoomComboBoxes(), _
            Sub()
                If popup.FindForm() IsNot Nothing Then PressKey(popup.ToolStripComboBox1.ComboBox, Keys.Escape)
            End Sub)
        Assert.Equal(1, steps)
        Assert.Null(popup.Parent)
        Assert.False(popup.IsDisposed)
        Assert.Equal(7, popup.GetZoomValue())
    End Sub

    <Fact>
    Public Sub ShowPopupStaysWhileAComboIsDroppedDownAndReturnsWhenTheMouseLeaves()
        Dim popup As New ZoomControl()
        Dim combo As ComboBox = popup.GetZoomComboBoxes()(0)
        Dim stillOpen As Boolean = False
        Dim steps As Integer = ShowWithSteps(popup, {combo}, _
            Sub() combo.DroppedDown = True, _
            Sub() Cursor.Position = New Point(600, 600), _
            Sub()
                stillOpen = popup.FindForm() IsNot Nothing
                combo.DroppedDown = False
            End Sub)
        Assert.True(stillOpen)
        Assert.Equal(3, steps)
        Assert.Null(popup.Parent)
    End Sub

    ''' <summary>
    ''' A ColorPicker on a shown form, with its drop-down.
    ''' </summary>
    Private Shared Function ShowColorPicker(ByRef dropDown As ColorPicker.ColorPickerDropDown) As ColorPicker
        Dim form As New Form()
        form.StartPosition = FormStartPosition.Manual
        form.Location = New Point(100, 100)
        Dim picker As New ColorPicker()
        form.Controls.Add(picker)
        form.Show()
        dropDown = CType(GetType(ColorPicker).GetField("_m_DropDown", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(picker), ColorPicker.ColorPickerDropDown)
        Return picker
    End Function

    <Fact>
    Public Sub PaletteSwatchClickSetsTheForeColour()
        Dim dropDown As ColorPicker.ColorPickerDropDown = Nothing
        Dim picker As ColorPicker = ShowColorPicker(dropDown)
        Dim changes As Integer = 0
        AddHandler picker.ColorChanged, Sub() changes += 1
        ' The fore swatch drops the palette down for origin 1; the current colour carries the focus box.
        Click(picker, New Point(10, 10))
        Pump(Function() dropDown.Visible)
        Assert.Equal(1, dropDown.Origin)
        ' Swatch 17 (column 1, row 2) is red; a click between swatches picks nothing.
        Click(dropDown.BoxCustom, New Point(26, 60))
        Assert.True(dropDown.Visible)
        Click(dropDown.BoxCustom, New Point(4 + 24 + 10, 4 + 48 + 10))
        Pump(Function() Not dropDown.Visible)
        Assert.Equal(Color.Red, picker.GetForeColor())
        Assert.Equal(Color.White, picker.GetBackColor())
        Assert.Equal(1, changes)
        picker.FindForm().Close()
    End Sub

    <Fact>
    Public Sub NamedColourRowClickSetsTheBackColour()
        Dim dropDown As ColorPicker.ColorPickerDropDown = Nothing
        Dim picker As ColorPicker = ShowColorPicker(dropDown)
        Click(picker, New Point(40, 40))
        Pump(Function() dropDown.Visible)
        Assert.Equal(2, dropDown.Origin)
        Dim list As ColorPicker.ColorPickerDropDown.NamedColorListBox = dropDown.BoxWeb
        CType(list.Parent.Parent, TabControl).SelectedIndex = 1
        Dim index As Integer = list.FindStringExact("Orange")
        list.TopIndex = index
        Application.DoEvents()
        Dim row As Rectangle = list.GetItemRectangle(index)
        Click(list, New Point(row.X + 40, row.Y + row.Height \ 2))
        Pump(Function() Not dropDown.Visible)
        Assert.Equal(Color.Orange, picker.GetBackColor())
        Assert.Equal(Color.Black, picker.GetForeColor())
        picker.FindForm().Close()
    End Sub

End Class
