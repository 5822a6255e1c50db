Imports System.Runtime.InteropServices

#Region "GlobalHotKey"

''' <summary>
''' Defines the class that allows to assign a shortcut key, i.e. a hot key, to the application.
''' When the user presses the shortcut key, it raises the <see cref="GlobalHotKey.HotKeyPressed"/> event.
''' </summary>
Public NotInheritable Class GlobalHotKey
    Implements IDisposable

#Region "Fields"

    ' This control wraps a raw window
    ' handle, object's hWnd-based events
    ' handling via the WndProc callback method.
    Private rawWindow As HotKeyWindow
    Private disposed As Boolean = False

#End Region ' Fields 

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of GlobalHotKey class.
    ''' </summary>
    ''' <param name="key">The <see cref="Keys"/> value to set as shortcut key.</param>
    Public Sub New(ByVal key As Keys)
        ' If registration throws, a message is shown and rawWindow stays Nothing, so the event
        ' never fires and Dispose has nothing to release.
        Try
            ' This will create the raw window
            ' and assign the shortcut key.
            Me.rawWindow = New HotKeyWindow(Me, key)
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetStringResource39(), ResourceStrings.GetStringResource40(), MessageBoxButtons.OK)
        End Try
    End Sub

#End Region

    Private Sub OnHotKeyPressed()
        ' The event arguments are always Nothing, so handlers must not read e.
        RaiseEvent HotKeyPressed(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Occurs when the hot key is pressed, i.e. the shortcut key.
    ''' </summary>
    Public Event HotKeyPressed As HotKeyPressedHandler


    Protected Sub DisposeResources(ByVal disposing As Boolean)

        Me.disposed = True

        ' We should do a resource release
        ' operation when manual disposing
        ' has been triggered, as well
        ' as from the garbage collector.

        If (Not (Me.rawWindow Is Nothing)) Then
            ' Disposing the window unregisters the hot key. Clearing the field makes a second
            ' Dispose do nothing.
            Me.rawWindow.Dispose()
            Me.rawWindow = Nothing
        End If

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.DisposeResources(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private NotInheritable Class HotKeyWindow
        Inherits Control

#Region "Fields"
        Private owner As GlobalHotKey
#End Region ' Fields 

#Region "Native Methods"

        <DllImport("User32", EntryPoint:="RegisterHotKey")> _
        Private Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
        End Function

        <DllImport("User32", EntryPoint:="UnregisterHotKey")> _
        Private Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Integer
        End Function

#End Region ' Native Methods

#Region "Constructor"

        Public Sub New(ByVal owner As GlobalHotKey, ByVal key As Keys)
            ' The control constructor is not
            ' a problem as we are doing a
            ' raw window of our base class
            ' (Control), so we do not here
            ' define or instance objects like
            ' other child's controls, etc.

            ' Assign the wrapped parent
            Me.owner = owner

            ' Now we have to extract the
            ' shortcut key's information and
            ' assign values to Win32 methods
            ' in order to support multi-key
            ' shortcut as CTRL+ALT+T, CTRL+T, etc.

            Dim fsModifiers As Integer = 0
            Dim vk As Integer
            ' Each modifier bit is subtracted only when it is set, leaving the plain key code.
            ' Ctrl+Shift+T gives fsModifiers 6 and vk equal to Keys.T, which is 84. The Windows
            ' key is not mapped.
            If ((key And Keys.Alt) <> Keys.None) Then
                key = CType(key - Keys.Alt, Keys)
                fsModifiers = fsModifiers Or 1 ' MOD_ALT
            End If
            If ((key And Keys.Control) <> Keys.None) Then
                key = CType(key - Keys.Control, Keys)
                fsModifiers = fsModifiers Or 2 ' MOD_CONTROL
            End If
            If ((key And Keys.Shift) <> Keys.None) Then
                key = CType(key - Keys.Shift, Keys)
                fsModifiers = fsModifiers Or 4 ' MOD_SHIFT
            End If
            vk = key

            ' If the hot key cannot
            ' be registered...
            If (RegisterHotKey(Me.Handle, 1, fsModifiers, vk) = 0) Then
                ' ...we have a problem because another
                ' app has already used it!

                Throw New Exception(ResourceStringReader.LookupString(517484430))
            End If
        End Sub

#End Region ' Constructor

#Region "WndProc"

        ' The hook's filter
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            Select Case m.Msg
                ' WM_HOTKEY is consumed here and not passed to the base.
                Case 786 ' WM_HOTKEY
                    ' User has pressed the shortcut key.
                    owner.OnHotKeyPressed()
                Case Else
                    MyBase.WndProc(m)
            End Select
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' Unregistering must happen before the base Dispose destroys the handle the
                ' registration is tied to.
                UnregisterHotKey(Me.Handle, 1)
            Catch ex As Exception
                ' NOTE: Please, during the Dispose()
                ' method is captured any error, you 
                ' can to do some like saving of 
                ' state, disposing of states or
                ' managed resources, disposing of
                ' unmanaged resources, etc.

            End Try
            MyBase.Dispose(disposing)
        End Sub
#End Region ' WndProc
    End Class

    Public Delegate Sub HotKeyPressedHandler(ByVal sender As Object, ByVal e As EventArgs)
End Class

#End Region ' GlobalHotKey
