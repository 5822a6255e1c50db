' Platform invoke declarations for desktop composition, GDI device contexts and bitmaps, and
' user32 screen, cursor and icon calls. Sequential structures here mirror the native layouts those
' calls fill. No method has a body, because the runtime binds each one to the named DLL export.
' The usual Win32 pairings apply: GetDC with ReleaseDC, CreateCompatibleDC with DeleteDC, CopyIcon
' with DestroyIcon, and bitmaps freed by DeleteObject once they are no longer selected into a DC.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging


#Region "NativeMethods"

Public NotInheritable Class NativeMethods

#Region "DWMDeclares.cs"

    ''' <summary>
    ''' With PreserveSig False, a failing HRESULT is thrown as an exception and the native out BOOL
    ''' becomes the return value.
    ''' </summary>
    <DllImport("dwmapi.dll", SetLastError:=False, EntryPoint:="DwmIsCompositionEnabled", PreserveSig:=False)> _
    Public Shared Function DwmIsCompositionEnabled() As Boolean

    End Function

#End Region

#Region "GDIDeclares.cs"

    ''' <summary>
    ''' Returns IntPtr.Zero on failure, and a valid handle must be freed with DeleteDC.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function CreateDC(hdcSource As IntPtr, lpDriver As String, hdc As IntPtr, hdi As IntPtr) As IntPtr

    End Function

    ''' <summary>
    ''' Copies the source rectangle into the destination rectangle and scales it when the sizes
    ''' differ. It returns False on failure.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function StretchBlt(hdc As IntPtr, x As Integer, _
                                      y As Integer, nWidth As Integer, _
                                      nHeight As Integer, hdcSrc As IntPtr, _
                                      xSrc As Integer, ySrc As Integer, _
                                      nWidthSrc As Integer, nHeightSrc As Integer, _
                                      dwRop As UInteger) As Boolean

    End Function

    ''' <summary>
    ''' Only for DCs from CreateDC or CreateCompatibleDC; DCs from GetDC go back through ReleaseDC.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function DeleteDC(hdc As IntPtr) As IntPtr

    End Function

    <DllImport("gdi32.dll")> _
    Public Shared Function BitBlt(hdc As IntPtr, x As Integer, y As Integer, nWidth As Integer, nHeight As Integer, hdcSrc As IntPtr, xSrc As Integer, ySrc As Integer, dwRop As Integer) As Boolean

    End Function

    ''' <summary>
    ''' The bitmap matches the format of hdc's device; free it with DeleteObject.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function CreateCompatibleBitmap(hdc As IntPtr, nWidth As Integer, nHeight As Integer) As IntPtr

    End Function

    ''' <summary>
    ''' A new memory DC holds only a one-pixel monochrome bitmap until a real bitmap is selected
    ''' into it.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function CreateCompatibleDC(hdc As IntPtr) As IntPtr

    End Function

    <DllImport("gdi32.dll")> _
    Public Shared Function DeleteObject(hObjectDc As IntPtr) As IntPtr

    End Function

    ''' <summary>
    ''' Returns the previously selected object, which should be selected back before the DC is
    ''' deleted.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function SelectObject(hdc As IntPtr, hgdiobj As IntPtr) As IntPtr

    End Function

#End Region

#Region "User32Declares.cs"

    <DllImport("user32.dll")> _
    Public Shared Function GetSystemMetrics(nIndex As Integer) As Integer

    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetDesktopWindow() As IntPtr

    End Function

    ''' <summary>
    ''' Must receive the same hWnd that was passed to GetDC.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function ReleaseDC(hWnd As IntPtr, hDc As IntPtr) As IntPtr

    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetDC(hWnd As IntPtr) As IntPtr

    End Function

    <DllImport("user32.dll")> _
    Public Shared Function DestroyIcon(hIcon As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' The copy belongs to the caller and is freed with DestroyIcon.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function CopyIcon(hIcon As IntPtr) As IntPtr

    End Function

    ''' <summary>
    ''' The caller sets Size to the structure's marshaled size before the call.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function GetCursorInfo(<Out()> ByRef pci As CursorInfo) As Boolean

    End Function

    ''' <summary>
    ''' On success the caller owns MaskBitmap and ColorBitmap and frees both with DeleteObject.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function GetIconInfo(hIcon As IntPtr, <Out()> ByRef piconinfo As IconInfo) As Boolean

    End Function

    <DllImport("user32.dll")> _
    Public Shared Function DrawIcon(hDC As IntPtr, X As Integer, Y As Integer, hIcon As IntPtr) As Integer

    End Function

#End Region

#Region "struct IconInfo"

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure IconInfo
        ''' <summary>
        ''' A Boolean field marshals as a four-byte Win32 BOOL, which keeps the offsets that follow
        ''' it correct.
        ''' </summary>
        Public IsIcon As Boolean
        Public HotspotX As Integer
        Public HotspotY As Integer
        Public MaskBitmap As IntPtr
        Public ColorBitmap As IntPtr
    End Structure

#End Region

#Region "struct CursorInfo"

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure CursorInfo
        Public Size As Integer
        Public Flags As Integer
        Public CursorHandle As IntPtr
        ''' <summary>
        ''' The cursor position in screen coordinates.
        ''' </summary>
        Public ScreenPosition As ScreenPoint
    End Structure

#End Region

#Region "struct ScreenPoint"

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ScreenPoint
        Public X As Integer
        Public Y As Integer
    End Structure

#End Region

#Region "struct Dimensions"

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure Dimensions
        Public Width As Integer
        Public Height As Integer
    End Structure

#End Region


End Class

#End Region
