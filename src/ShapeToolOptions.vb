' Lets the user pick the shape, line size, drop shadow and anti-aliasing for an image editor's
' shape tool, with shape choices sent straight to the editor control passed to the constructor.
' The constructor fills the size list and then syncs the toolbar to the editor's current shape by
' calling the matching click handler. Each shape handler both sets the editor's shape and checks
' only its own button on that button's strip. LineSize reads and writes the size combo's text,
' clamping writes to 1–500, and the increase and decrease buttons go through it.
Partial Public Class ShapeToolOptions
#Region "Private Members"
    Private selectedShape As ImageEditorControl.ShapeType = ImageEditorControl.ShapeType.Rectangle
    Private editControl As ImageEditorControl
#End Region

    Public Sub New(imageEditControl As ImageEditorControl)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.editControl = imageEditControl

        ToolStripHelper.SetMargins(Me.ToolStrip1)
        ToolStripHelper.SetMargins(Me.ToolStrip2)

        'Generate ComboBox Items
        For i As Integer = 1 To 14
            ' The list reads 1 to 14 in steps of one, then 15, 20 … 95 (Step 5 stops before 99),
            ' then 100, 125 … 500.
            Me.ToolStripComboBox1.Items.Add(i)
        Next

        For i As Integer = 15 To 99 Step 5
            Me.ToolStripComboBox1.Items.Add(i)
        Next

        For i As Integer = 100 To 500 Step 25
            Me.ToolStripComboBox1.Items.Add(i)
        Next

        Me.editControl = imageEditControl

        ' The click handlers are reused with Nothing arguments, so they must never read sender or
        ' e. The editor is set again to the shape it already has, and its button is checked. A
        ' shape not listed here leaves every button unchecked.
        Select Case Me.editControl.GetShape()
            Case ImageEditorControl.ShapeType.Rectangle
                Me.ToolStripButtonRectangle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.FilledRectangle
                Me.ToolStripButtonFilledRectangle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.FilledRoundedRectangle
                Me.ToolStripButtonFilledRoundedRectangle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.RoundedRectangle
                Me.ToolStripButtonRoundedRectangle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.Circle
                Me.ToolStripButtonCircle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.FilledCircle
                Me.ToolStripButtonFilledCircle_Click(Nothing, Nothing)
            Case ImageEditorControl.ShapeType.Arrow
                Me.ToolStripButtonArrow_Click(Nothing, Nothing)
        End Select
    End Sub

#Region "Properties"
    Public Property LineSize() As Integer
        Get
            Dim size As Integer = 1
            ' Text that does not parse gives 1. Parsed text is returned without clamping, so a
            ' typed 0 comes back as 0.
            If Not Integer.TryParse(Me.ToolStripComboBox1.Text, size) Then
                Return 1
            End If
            Return size
        End Get
        Set
            ' Writes are clamped to 1–500, the same range as the generated list, and the integer
            ' becomes the combo's text.
            If [value] < 1 Then
                [value] = 1
            End If
            If [value] > 500 Then
                [value] = 500
            End If
            Me.ToolStripComboBox1.Text = [value]
        End Set
    End Property

    Public Property DropShadow() As Boolean
        Get
            Return Me.CheckBoxDropShadow.Checked
        End Get
        Set
            Me.CheckBoxDropShadow.Checked = [value]
        End Set
    End Property

    ''' <summary>
    ''' Returns a one-element array that holds the Windows Forms ComboBox inside the
    ''' ToolStripComboBox rather than the ToolStrip item itself.
    ''' </summary>
    Public Function GetComboBoxes() As ComboBox()
        Dim comboBoxAry As ComboBox() = New ComboBox(0) {}
        comboBoxAry(0) = Me.ToolStripComboBox1.ComboBox
        Return comboBoxAry
    End Function

    Private Sub ToolStripButtonDecrease_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDecrease.Click
        ' At 1, this computes 0, which the setter raises back to 1. Unparseable text reads as 1,
        ' so Increase then gives 2.
        Me.LineSize = Me.LineSize - 1
    End Sub

    Private Sub ToolStripButtonIncrease_Click(sender As Object, e As EventArgs) Handles ToolStripButtonIncrease.Click
        ' At 500, this computes 501, which the setter clamps back to 500.
        Me.LineSize = Me.LineSize + 1
    End Sub

    Private Sub ToolStripComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ToolStripComboBox1.KeyPress
        ' Digits, backspace and other control characters get through. Letters, signs and
        ' punctuation are swallowed, so minus and decimal values cannot be typed.
        e.Handled = Not (System.Text.RegularExpressions.Regex.IsMatch(CStr(e.KeyChar), "[0-9\b]") OrElse Char.IsControl(e.KeyChar))

        ' Enter is always swallowed and only closes the drop-down.
        If CStr(e.KeyChar) = vbCr Then
            e.Handled = True
            Me.ToolStripComboBox1.DroppedDown = False
        End If

        If e.Handled Then Return
    End Sub

    Public Property DrawAntiAlias() As Boolean
        Get
            Return Me.CheckBoxAntiAlias.Checked
        End Get
        Set
            Me.CheckBoxAntiAlias.Checked = [value]
        End Set
    End Property
#End Region

#Region "Shape Buttons"
    ''' <summary>
    ''' Each shape handler updates the editor before the toolbar, so the editor holds the new shape
    ''' even if the toolbar update fails.
    ''' </summary>
    Private Sub ToolStripButtonRectangle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonRectangle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.Rectangle)

        'uncheck all buttons that are not this
        Me.SetCheckedButton(Me.ToolStripButtonRectangle)
    End Sub

    Private Sub ToolStripButtonRoundedRectangle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonRoundedRectangle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.RoundedRectangle)
        Me.SetCheckedButton(Me.ToolStripButtonRoundedRectangle)
    End Sub

    Private Sub ToolStripButtonCircle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCircle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.Circle)
        Me.SetCheckedButton(Me.ToolStripButtonCircle)
    End Sub

    Private Sub ToolStripButtonArrow_Click(sender As Object, e As EventArgs) Handles ToolStripButtonArrow.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.Arrow)
        Me.SetCheckedButton(Me.ToolStripButtonArrow)
    End Sub

    Private Sub ToolStripButtonFilledRectangle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilledRectangle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.FilledRectangle)
        Me.SetCheckedButton(Me.ToolStripButtonFilledRectangle)
    End Sub

    Private Sub ToolStripButtonFilledRoundedRectangle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilledRoundedRectangle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.FilledRoundedRectangle)
        Me.SetCheckedButton(Me.ToolStripButtonFilledRoundedRectangle)
    End Sub

    Private Sub ToolStripButtonFilledCircle_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilledCircle.Click
        Me.editControl.SetShape(ImageEditorControl.ShapeType.FilledCircle)
        Me.SetCheckedButton(Me.ToolStripButtonFilledCircle)
    End Sub

    Private Sub SetCheckedButton(b As ToolStripButton)
        ' Only buttons on the same strip as b are unchecked, so the other strip's buttons keep
        ' their state. Labels and other non-button items are left alone. b must already belong to
        ' a strip for Owner to be usable.
        For Each item As ToolStripItem In b.Owner.Items
            If item Is b Then
                b.Checked = True
            ElseIf TypeOf item Is ToolStripButton Then
                CType(item, ToolStripButton).Checked = False
            End If
        Next
    End Sub
#End Region
End Class
