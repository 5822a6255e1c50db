''' <summary>
''' Shows the editor's tool pop-ups under their buttons.
''' </summary>
Public NotInheritable Class PopupHost

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Shows control in a borderless top-most window at the screen point and returns when the user
    ''' leaves it: the mouse goes out of region after having been in it, a mouse button is pressed
    ''' outside region, or Escape is pressed. While one of comboBoxes is dropped down its list may
    ''' lie outside region, so the pop-up stays open. The control is taken out of the window before
    ''' the window is disposed, so the caller can still read its values.
    ''' </summary>
    Public Shared Sub ShowPopup(ByVal point As Point, ByVal control As Control, ByVal region As Region, ByVal comboBoxes As ComboBox())
        Dim owner As Form = Form.ActiveForm
        Dim host As New Form()
        Dim bEscape As Boolean = False
        Dim bEntered As Boolean = False

        host.FormBorderStyle = FormBorderStyle.None
        host.ShowInTaskbar = False
        host.StartPosition = FormStartPosition.Manual
        host.TopMost = True
        host.KeyPreview = True
        host.Location = point
        host.ClientSize = control.Size
        control.Location = Drawing.Point.Empty
        host.Controls.Add(control)
        AddHandler host.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                     If e.KeyCode = Keys.Escape Then bEscape = True
                                 End Sub
        host.Show()

        ' The loop polls the mouse, so it needs no mouse capture, which would keep the combo boxes'
        ' lists from working.
        Do While host.Visible AndAlso Not bEscape
            Application.DoEvents()
            Threading.Thread.Sleep(10)

            Dim bDroppedDown As Boolean = False
            If comboBoxes IsNot Nothing Then
                For Each combo As ComboBox In comboBoxes
                    If combo.DroppedDown Then bDroppedDown = True
                Next
            End If

            If region.IsVisible(System.Windows.Forms.Control.MousePosition) Then
                bEntered = True
            ElseIf Not bDroppedDown AndAlso (bEntered OrElse System.Windows.Forms.Control.MouseButtons <> MouseButtons.None) Then
                Exit Do
            End If
        Loop

        host.Controls.Remove(control)
        host.Dispose()
        If owner IsNot Nothing AndAlso Not owner.IsDisposed Then owner.Activate()
    End Sub

End Class
