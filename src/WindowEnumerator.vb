' _______________________________________________________________________________'
' Class:     WindowEnumerator
' Parent:    Object
' Purpose:   The purpose of this class is to find the list of window rectangles
'			 using EnumWindows or EnumChildWindows APIs and enable the caller to
'			 find the best fit rectangle for the given point or rectangle
'_______________________________________________________________________________'


#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.Drawing
#End Region

Partial Public NotInheritable Class WindowEnumerator

#Region " EnumWindows "

    ''' <summary>
    ''' EnumWindows calls back synchronously, once for each top-level window, and stops early if the
    ''' callback returns zero.
    ''' </summary>
    <DllImport("user32")> _
    Private Shared Function EnumWindows(ByVal cb As EnumWindowsProc, ByVal lParam As Integer) As Integer
    End Function

#End Region

#Region " EnumChildWindows "

    <DllImport("user32")> _
    Private Shared Function EnumChildWindows(ByVal hWndParent As IntPtr, ByVal cb As EnumChildWindowsProc, ByVal lParam As Integer) As Integer

    End Function
#End Region

#Region " IsWindowVisible "

    ''' <summary>
    ''' Nonzero when the window has the visible style, even if other windows cover it completely.
    ''' </summary>
    <DllImport("user32.dll")> _
    Private Shared Function IsWindowVisible(ByVal hWnd As IntPtr) _
    As Integer

    End Function

#End Region

#Region " GetWindowLong "

    <DllImport("user32.dll")> _
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) _
    As Integer

    End Function
#End Region

#Region " GetWindowRect "

    <DllImport("user32.dll")> _
    Private Shared Function GetWindowRect( _
            ByVal hWnd As IntPtr, _
            ByRef lpRect As WindowRect) As Integer
    End Function

#End Region

#Region " GetWindowPlacement"

    ''' <summary>
    ''' Length must be set to the size of WindowPlacement before the call.
    ''' </summary>
    <DllImport("USER32.DLL")> _
    Private Shared Function GetWindowPlacement(ByVal hWnd As UInteger, ByRef lpwndpl As WindowPlacement) As UInteger

    End Function
#End Region

#Region " GetForegroundWindow "

    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow", ExactSpelling:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

#End Region

#Region " GetParent "

    <DllImport("user32.dll", EntryPoint:="GetParent", ExactSpelling:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function GetParent(ByVal hWndChild As IntPtr) As IntPtr

    End Function

#End Region

#Region " WindowEntry Class - The item that stores the various rects available on screen "

    ''' <summary>
    ''' Holds a snapshot taken during enumeration. Bounds and minimized state are not updated if the
    ''' window moves or changes afterwards.
    ''' </summary>
    Public NotInheritable Class WindowEntry

        Private boundRect As Rectangle
        Public Handle As IntPtr
        Private minimized As Boolean
        Public Parent As IntPtr

        Public Sub New(ByVal hWnd As IntPtr, ByVal parentHandle As IntPtr, ByVal bounds As Rectangle, ByVal minimized As Boolean)
            Me.boundRect = bounds
            Me.Parent = parentHandle
            Me.Handle = hWnd
            Me.minimized = minimized
        End Sub

        ''' <summary>
        ''' The window's bounds in screen coordinates, or an empty rectangle for a minimized
        ''' window, which has no area on the screen to pick.
        ''' </summary>
        Public Function GetScreenRectangle() As Rectangle
            If Me.minimized Then Return Rectangle.Empty
            Return Me.boundRect
        End Function
    End Class

#End Region

#Region " Public Methods & Variables "

    ''' <summary>
    ''' Filled only by the enumeration callbacks while the constructor runs.
    ''' </summary>
    Private rectList As New List(Of WindowEntry)

    'Finds the WindowEntry list by calling EnumWindows API callback. It uses
    '*each* window handle to find the location and size as a rectangle. It
    'also stores the parent window handle and whether the window is minimized
    ' or not in the WindowEntry.
    Public Sub New()
        'Start by Enumerating the Windows. It automatically calls the
        'EnumWindowsCallback for each of the windows. Create a Delegate and pass the instance;
        EnumWindows(AddressOf EnumWindowsCallback, 0)
    End Sub

    ''' <summary>
    ''' Returns the window that is seen at the given screen point, or Nothing. EnumWindows lists
    ''' the windows from the top of the Z order down, so the first window that holds the point
    ''' is the one on top.
    ''' </summary>
    Public Function FindBestRectInList(ByVal pt As Point) As WindowEntry
        For Each item As WindowEntry In Me.rectList
            If item.GetScreenRectangle().Contains(pt) Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the screen rectangle of the foreground window.
    ''' </summary>
    Public Shared Function GetForegroundWindowRectangle() As Rectangle
        Dim rect As WindowRect
        GetWindowRect(GetForegroundWindow(), rect)
        Return Rectangle.FromLTRB(rect.Left, rect.Top, rect.Right, rect.Bottom)
    End Function

#End Region

#Region " Callback "
    ''' <summary>
    ''' The delegate made by AddressOf only has to live for the EnumWindows call itself. This is
    ''' enough because the callbacks finish before EnumWindows returns.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer
    Private Delegate Function EnumChildWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer

    ' ShowCmd of WindowPlacement for a minimized window.
    Private Const SW_SHOWMINIMIZED As Integer = 2

    ''' <summary>
    ''' Stores each visible top-level window with its bounds, its parent and whether it is
    ''' minimized. Returns nonzero so that the enumeration goes on.
    ''' </summary>
    Private Function EnumWindowsCallback(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer
        If IsWindowVisible(hWnd) <> 0 Then
            Dim rect As WindowRect
            GetWindowRect(hWnd, rect)
            Dim placement As New WindowPlacement()
            placement.Length = Marshal.SizeOf(placement)
            GetWindowPlacement(CUInt(hWnd.ToInt64()), placement)
            Me.rectList.Add(New WindowEntry(hWnd, GetParent(hWnd), Rectangle.FromLTRB(rect.Left, rect.Top, rect.Right, rect.Bottom), placement.ShowCmd = SW_SHOWMINIMIZED))
        End If
        Return 1
    End Function

#Region " struct WindowPlacement "

    ''' <summary>
    ''' Mirrors WINDOWPLACEMENT. The field order must not change.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure WindowPlacement
        Public Length As Integer
        Public Flags As Integer
        Public ShowCmd As Integer
        Public MinPosition As WindowPoint
        Public MaxPosition As WindowPoint
        Public NormalPosition As WindowRect
    End Structure

#End Region

#Region " struct WindowRect "
    'It is easier to use the .Net Rectangle class instead of the Windows RECT struct, therefore this is private
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure WindowRect
        ''' <summary>
        ''' Stores edges, not sizes, so width is Right minus Left. Left 100 and Right 400 give a
        ''' width of 300.
        ''' </summary>
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
#End Region

#Region " struct WindowPoint "

    ''' <summary>
    ''' Mirrors the Win32 POINT used inside WindowPlacement.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure WindowPoint
        Public X As Integer
        Public Y As Integer

    End Structure
#End Region

#End Region

End Class
