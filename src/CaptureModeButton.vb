''' <summary>
''' A push button with an image that stays pressed while it is checked. CaptureModeDialog checks
''' the button of the current capture mode. With ShowToolTipText on, the button's text is also
''' shown as its tool tip.
''' </summary>
Public Class CaptureModeButton
    Inherits Button

    Private m_Checked As Boolean = False
    Private m_ShowToolTipText As Boolean = False
    Private m_ToolTip As New ToolTip()

    Public Property Checked() As Boolean
        Get
            Return m_Checked
        End Get
        Set(ByVal value As Boolean)
            m_Checked = value
            Invalidate()
        End Set
    End Property

    Public Property ShowToolTipText() As Boolean
        Get
            Return m_ShowToolTipText
        End Get
        Set(ByVal value As Boolean)
            m_ShowToolTipText = value
            UpdateToolTip()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        UpdateToolTip()
    End Sub

    Private Sub UpdateToolTip()
        If m_ShowToolTipText Then
            m_ToolTip.SetToolTip(Me, Me.Text)
        Else
            m_ToolTip.SetToolTip(Me, Nothing)
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' A checked button is drawn pressed in, with a highlight frame inside its border.
        If m_Checked Then
            ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            Dim frame As Rectangle = ClientRectangle
            frame.Inflate(-3, -3)
            ControlPaint.DrawFocusRectangle(e.Graphics, frame)
            e.Graphics.DrawRectangle(SystemPens.Highlight, frame)
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then m_ToolTip.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
