''' <summary>
''' Holds the shape-drawing settings for an ImageEditor: a size picker, anti-alias and drop-shadow
''' check boxes, and a strip of shape buttons. The constructor fills the size list, then mirrors the
''' editor's current ShapeType by calling the matching button handler. Each handler writes its kind
''' back to the editor and leaves only its own button checked. Callers read and write size and the
''' two flags through the Get/Set pairs, which go straight to the controls without any stored copy.
''' </summary>
Public NotInheritable Class ShapeToolPanel

    Private m_EditMode As ImageEditor.ShapeKind = ImageEditor.ShapeKind.Rectangle
    Private m_Editor As ImageEditor

    Public Sub New(ByVal editor As ImageEditor)
        MyBase.New()
        InitializeComponent()

        m_Editor = editor

        AeroGlassExtender.ApplyRenderer(Me.SizeToolStrip)
        AeroGlassExtender.ApplyRenderer(Me.ShapeToolStrip)

        'Größenoptionen hinzufügen
        Dim i As Integer
        ' The list grows coarser as sizes grow: 1 to 14 one by one, then 15, 20 … 95 (the loop
        ' stops before reaching 99), then 100, 125 … 500, whose top matches the 500 cap in
        ' SetSize.
        For i = 1 To 14
            Me.SizeComboBox.Items.Add(i)
        Next

        For i = 15 To 99 Step 5
            Me.SizeComboBox.Items.Add(i)
        Next

        For i = 100 To 500 Step 25
            Me.SizeComboBox.Items.Add(i)
        Next

        m_Editor = editor

        'Set default tool
        Select Case m_Editor.ShapeType

            ' The click handlers read neither sender nor e, so calling them with Nothing selects
            ' the tool and checks its button. They write the mode back to m_Editor, so it must be
            ' set first. Any other mode leaves every shape button unchecked.
            Case ImageEditor.ShapeKind.Rectangle
                RectangleButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.FilledRectangle
                FilledRectangleButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.Circle
                CircleButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.FilledCircle
                FilledCircleButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.Arrow
                ArrowButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.RoundedRectangle
                RoundedRectangleButton_Click(Nothing, Nothing)

            Case ImageEditor.ShapeKind.FilledRoundedRectangle
                FilledRoundedRectangleButton_Click(Nothing, Nothing)
        End Select

    End Sub

    Public Function GetSize() As Integer
        Dim iValue As Integer = 1
        ' Any text that does not parse as an integer, including an empty box, yields 1. A parsed
        ' value is returned without clamping, so only SetSize enforces the 1 to 500 range.
        If Integer.TryParse(Me.SizeComboBox.Text, iValue) = False Then : Return 1 : End If
        Return iValue
    End Function

    Public Sub SetSize(ByVal iValue As Integer)
        ' Clamping keeps the stepper buttons at the ends: at 1, Decrease asks for 0 and gets 1
        ' again; at 500, Increase asks for 501 and gets 500.
        If iValue < 1 Then iValue = 1
        If iValue > 500 Then iValue = 500
        Me.SizeComboBox.Text = CStr(iValue)
    End Sub

    Public Function GetSizeComboBoxes() As ComboBox()
        Dim arrComboBoxes(0) As ComboBox
        ' Hands out the Windows Forms ComboBox inside the ToolStripComboBox, wrapped in a
        ' one-element array.
        arrComboBoxes(0) = Me.SizeComboBox.ComboBox
        Return arrComboBoxes
    End Function

    Private Sub DecreaseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseButton.Click
        ' Steps from whatever the box shows rather than from the list, so 20 becomes 19 even
        ' though 19 is not one of the listed sizes.
        Me.SetSize(GetSize() - 1)
    End Sub

    Private Sub IncreaseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseButton.Click
        Me.SetSize(GetSize() + 1)
    End Sub

    Private Sub SizeComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SizeComboBox.KeyPress
        ' A key passes only if it is a single digit or a control character such as Backspace;
        ' letters, signs and spaces are swallowed.
        e.Handled = Not (System.Text.RegularExpressions.Regex.IsMatch(CStr(e.KeyChar), "^\d$") OrElse Char.IsControl(e.KeyChar))

        'Falls Enter gedrückt wurde, Drop down schließen
        If CStr(e.KeyChar) = vbCr Then
            ' Enter is a control character, so it got through the test above. It is swallowed here
            ' and the open list is closed.
            e.Handled = True
            Me.SizeComboBox.DroppedDown = False
        End If

        If e.Handled Then Exit Sub
    End Sub

    Public Function GetAntiAlias() As Boolean
        Return AntiAliasCheckBox.Checked
    End Function

    Public Sub SetAntiAlias(ByVal b As Boolean)
        AntiAliasCheckBox.Checked = b
    End Sub

    Public Function GetDropShadow() As Boolean
        Return Me.DropShadowCheckBox.Checked
    End Function

    Public Sub SetDropShadow(ByVal b As Boolean)
        Me.DropShadowCheckBox.Checked = b
    End Sub

    Private Sub RectangleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleButton.Click
        ' Each shape handler sets the editor's kind first and then fixes the buttons; neither step
        ' reads sender or e.
        m_Editor.ShapeType = ImageEditor.ShapeKind.Rectangle
        SetCheckedButton(Me.RectangleButton)
    End Sub

    Private Sub ArrowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrowButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.Arrow
        SetCheckedButton(Me.ArrowButton)
    End Sub

    Private Sub FilledRectangleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilledRectangleButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.FilledRectangle
        SetCheckedButton(Me.FilledRectangleButton)
    End Sub

    Private Sub RoundedRectangleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoundedRectangleButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.RoundedRectangle
        SetCheckedButton(Me.RoundedRectangleButton)
    End Sub


    Private Sub CircleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircleButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.Circle
        SetCheckedButton(Me.CircleButton)
    End Sub

    Private Sub FilledRoundedRectangleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilledRoundedRectangleButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.FilledRoundedRectangle
        SetCheckedButton(Me.FilledRoundedRectangleButton)
    End Sub

    Private Sub FilledCircleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilledCircleButton.Click
        m_Editor.ShapeType = ImageEditor.ShapeKind.FilledCircle
        SetCheckedButton(Me.FilledCircleButton)
    End Sub


    ''' <summary>
    ''' Walks every item on the target's own ToolStrip, checking the target and unchecking every
    ''' other ToolStripButton. Items that are not buttons, such as separators, are left alone. The
    ''' result is that one button on that strip stays checked.
    ''' </summary>
    Private Sub SetCheckedButton(ByVal ctrlTarget As ToolStripButton)
        For Each ctrlItem As ToolStripItem In ctrlTarget.Owner.Items
            If ctrlItem Is ctrlTarget Then
                ctrlTarget.Checked = True
            ElseIf TypeOf ctrlItem Is ToolStripButton Then
                CType(ctrlItem, ToolStripButton).Checked = False
            End If
        Next
    End Sub

End Class
