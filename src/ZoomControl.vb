Imports System.Text.RegularExpressions

#Region "ZoomControl"

''' <summary>
''' Defines the user control that enables the print preview to zoom in or zoom out images.
''' </summary>
Public NotInheritable Class ZoomControl
    Inherits System.Windows.Forms.UserControl

#Region "Constructor"
    ''' <summary>
    ''' Initializes a new instance of ZoomControl class.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AeroGlassExtender.ApplyRenderer(Me.ToolStrip1)
        Dim i As Integer
        ' The list holds 1 to 14 in steps of 1, then 15 to 95 in steps of 5, then 100 to 500 in
        ' steps of 25, so the last entry matches the upper clamp in SetZoomValue.
        For i = 1 To 14
            ToolStripComboBox1.Items.Add(i)
        Next
        For i = 15 To 99 Step 5
            ToolStripComboBox1.Items.Add(i)
        Next
        For i = 100 To 500 Step 25
            ToolStripComboBox1.Items.Add(i)
        Next
    End Sub

    ''' <summary>
    ''' Makes the control the zoom tool's pop-up for editor: the box holds the editor's zoom in
    ''' percent, and each change of it zooms the editor. The anti-alias and drop shadow boxes take
    ''' no part in zooming and are hidden.
    ''' </summary>
    Public Sub New(ByVal editor As ImageEditor)
        Me.New()
        Me.Label1.Text = "Zoom (%):"
        Me.HideCheckBoxes()
        ' The editor is kept only once the starting value is in the box, so opening the pop-up
        ' does not change the zoom.
        Me.SetZoomValue(CInt(Math.Round(editor.Zoom * 100.0R)))
        Me.m_Editor = editor
    End Sub
#End Region

    ''' <summary>
    ''' The editor whose zoom the box sets; Nothing when the box carries a pen size.
    ''' </summary>
    Private m_Editor As ImageEditor

    ''' <summary>
    ''' Hides the anti-alias and drop shadow boxes, for a tool that reads neither.
    ''' </summary>
    Public Sub HideCheckBoxes()
        Me.CheckBoxAntiAlias.Visible = False
        Me.CheckBoxDropShadow.Visible = False
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ToolStrip1.Bottom + 2)
    End Sub

    Private Sub ToolStripComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.TextChanged
        If Me.m_Editor Is Nothing Then Return
        Me.m_Editor.Zoom = GetZoomValue() / 100.0R
    End Sub

    Public Function GetZoomComboBoxes() As ComboBox()
        Dim result() As ComboBox = {Me.ToolStripComboBox1.ComboBox}
        Return result
    End Function

    Public Function GetZoomValue() As Integer
        Dim result As Integer = 1
        ' Empty or non-numeric text reads as zoom 1 rather than failing.
        If Not (Integer.TryParse(ToolStripComboBox1.Text, result)) Then
            Return 1
        Else
            Return result
        End If
    End Function

    ''' <summary>
    ''' Changes the zoom value to the specified value.
    ''' </summary>
    ''' <param name="value">Specifies the new zoom value.</param>
    Public Sub SetZoomValue(ByVal value As Integer)
        ' The zoom always stays within 1 to 500, the same range as the list entries.
        If (value < 1) Then
            value = 1
        End If
        If (value > 500) Then
            value = 500
        End If
        ToolStripComboBox1.Text = value
    End Sub

    Private Sub ToolStripButtonDecrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDecrease.Click
        ' The buttons step by 1 whatever the list spacing is, so the list entries only give quick
        ' picks. At 1 or 500 the clamp keeps the value unchanged.
        SetZoomValue(GetZoomValue() - 1)
    End Sub

    Private Sub ToolStripButtonIncrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonIncrease.Click
        SetZoomValue(GetZoomValue() + 1)
    End Sub

    Private Sub ToolStripComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripComboBox1.KeyPress
        ' A matching character is swallowed unless it is a control character, so Backspace and
        ' similar keys always reach the box.
        e.Handled = Regex.IsMatch(e.KeyChar, ResourceStringReader.LookupString(517485693)) AndAlso Not (Char.IsControl(e.KeyChar))
        If (e.KeyChar = ResourceStringReader.LookupString(517486249)) Then
            e.Handled = True
            ToolStripComboBox1.DroppedDown = False
        End If
    End Sub

    Public Function IsAntiAliasChecked() As Boolean
        Return Me.CheckBoxAntiAlias.Checked
    End Function

    Public Sub SetAntiAlias(ByVal value As Boolean)
        Me.CheckBoxAntiAlias.Checked = value
    End Sub

    Public Function IsDropShadowChecked() As Boolean
        Return Me.CheckBoxDropShadow.Checked
    End Function

    Public Sub SetDropShadowChecked(ByVal value As Boolean)
        Me.CheckBoxDropShadow.Checked = value
    End Sub

End Class

#End Region ' ZoomControl
