''' <summary>
''' A tool-strip combo box for a font size in points; FontFormatToolbar's size box. A size can be
''' picked from the list or typed.
''' </summary>
Public NotInheritable Class FontSizeCombo
    Inherits ToolStripComboBox

    Private m_FontSize As Single = 10.0!
    ''' <summary>
    ''' True while the size is set from code, so that only the user's change raises
    ''' SelectedFontSizeChanged.
    ''' </summary>
    Private m_bBusy As Boolean = False

    Public Event SelectedFontSizeChanged As EventHandler

    Public Sub New()
        MyBase.New()
        For Each size As Integer In New Integer() {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}
            Me.Items.Add(size)
        Next
    End Sub

    ''' <summary>
    ''' The last size that was set or typed as a number above zero.
    ''' </summary>
    Public Property FontSize() As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
            m_bBusy = True
            Me.Text = value.ToString()
            m_bBusy = False
        End Set
    End Property

    ''' <summary>
    ''' Both a pick from the list and typing change the text. Text that is no size above zero
    ''' leaves the size as it was.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        If m_bBusy Then Return
        Dim size As Single
        If Single.TryParse(Me.Text, size) AndAlso size > 0 Then
            m_FontSize = size
            RaiseEvent SelectedFontSizeChanged(Me, EventArgs.Empty)
        End If
    End Sub

End Class
