Imports System.ComponentModel
Imports System.Drawing.Text

''' <summary>
''' A tool-strip combo box that lists the installed font families; FontFormatToolbar's font name
''' box.
''' </summary>
Public NotInheritable Class FontNameCombo
    Inherits ToolStripComboBox
    Implements ISupportInitialize

    Public Enum ComboDisplayMode As Integer
        ''' <summary>Each name is written in the list's own font.</summary>
        FontName = 0
        ''' <summary>Each name is written in its own font family.</summary>
        FontPreview = 1
    End Enum

    Private m_DisplayMode As ComboDisplayMode = ComboDisplayMode.FontName
    Private m_SelectedFont As Font = SystemFonts.DefaultFont
    ''' <summary>
    ''' True between BeginInit and EndInit and while the font is set from code, so that only a
    ''' choice of the user raises SelectedFontChanged.
    ''' </summary>
    Private m_bBusy As Boolean = False

    Public Event SelectedFontChanged As EventHandler

    Public Sub New()
        MyBase.New()
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox.DrawMode = DrawMode.OwnerDrawFixed
        AddHandler Me.ComboBox.DrawItem, AddressOf Me.ComboBox_DrawItem

        Dim fonts As New InstalledFontCollection()
        For Each family As FontFamily In fonts.Families
            Me.Items.Add(family.Name)
        Next
        fonts.Dispose()
    End Sub

    Public Property DisplayMode() As ComboDisplayMode
        Get
            Return m_DisplayMode
        End Get
        Set(ByVal value As ComboDisplayMode)
            m_DisplayMode = value
            Me.ComboBox.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The chosen family in the size and style of the font last set. Setting a font whose family is
    ''' not installed leaves no name selected.
    ''' </summary>
    Public Property SelectedFont() As Font
        Get
            Return m_SelectedFont
        End Get
        Set(ByVal value As Font)
            m_SelectedFont = value
            m_bBusy = True
            Me.SelectedIndex = Me.Items.IndexOf(value.FontFamily.Name)
            m_bBusy = False
        End Set
    End Property

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        If m_bBusy OrElse Me.SelectedIndex < 0 Then Return
        m_SelectedFont = New Font(CStr(Me.SelectedItem), m_SelectedFont.Size, m_SelectedFont.Style)
        RaiseEvent SelectedFontChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub ComboBox_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index < 0 Then Return
        Dim name As String = CStr(Me.Items(e.Index))
        Dim itemFont As Font = e.Font
        If m_DisplayMode = ComboDisplayMode.FontPreview Then
            Try
                itemFont = New Font(name, e.Font.Size)
            Catch ex As ArgumentException
                ' A family without a regular style is written in the list's font.
            End Try
        End If
        TextRenderer.DrawText(e.Graphics, name, itemFont, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
        If itemFont IsNot e.Font Then itemFont.Dispose()
        e.DrawFocusRectangle()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        m_bBusy = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        m_bBusy = False
    End Sub

End Class
