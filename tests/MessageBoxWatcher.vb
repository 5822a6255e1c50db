Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes the message boxes that the code under test shows, and keeps their captions and texts.
''' Mono shows a message box as a form of its own, so a timer running inside its modal loop finds
''' it among the open forms.
''' </summary>
Friend NotInheritable Class MessageBoxWatcher
    Implements IDisposable

    Private WithEvents m_Timer As New Timer()
    Public ReadOnly Texts As New List(Of String)

    Public Sub New()
        m_Timer.Interval = 50
        m_Timer.Start()
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If form.GetType().Name = "MessageBoxForm" Then
                Dim textField As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Texts.Add(CStr(textField.GetValue(form)))
                form.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub

End Class

''' <summary>
''' Works a modal dialog that the code under test opens: once a form of type T is open, a timer
''' running inside its modal loop hands it to the given action.
''' </summary>
Friend NotInheritable Class ModalDriver(Of T As Form)
    Implements IDisposable

    Private WithEvents m_Timer As New Timer()
    Private ReadOnly m_Action As Action(Of T)
    Public Opened As Boolean = False

    Public Sub New(ByVal action As Action(Of T))
        m_Action = action
        m_Timer.Interval = 50
        m_Timer.Start()
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
        If dialog IsNot Nothing AndAlso dialog.Visible Then
            m_Timer.Stop()
            Opened = True
            m_Action(dialog)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub

End Class
