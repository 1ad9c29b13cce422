Imports System.Runtime.InteropServices

Namespace LayeredWindows
    ''' <summary>
    ''' user32 / gdi32 calls for layered (per-pixel alpha) windows.
    ''' </summary>
    Friend NotInheritable Class NativeWindowMethods
        ''' <summary>
        ''' Sequential layout marshals the fields in declared order as the Win32 SIZE structure (cx,
        ''' then cy).
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure NativeSize
            Public Width As Integer
            Public Height As Integer
            Public Sub New(ByVal width As Integer, ByVal height As Integer)
                Me.Width = width
                Me.Height = height
            End Sub
        End Structure

        ''' <summary>
        ''' This matches the Win32 POINT structure (x, then y), laid out the same way.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure NativePoint
            Public X As Integer
            Public Y As Integer
            Public Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.X = x
                Me.Y = y
            End Sub
        End Structure

        ''' <summary>The BLENDFUNCTION structure of UpdateLayeredWindow.</summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)>
        Public Structure BlendFunction
            ''' <summary>
            ''' The field order follows BLENDFUNCTION: blend operation, flags that must be zero, a
            ''' constant alpha applied to the whole window, then the alpha format that enables
            ''' per-pixel alpha. Pack 1 keeps these to four bytes.
            ''' </summary>
            Public BlendOp As Byte
            Public BlendFlags As Byte
            Public SourceConstantAlpha As Byte
            Public AlphaFormat As Byte
        End Structure

        ''' <summary>
        ''' The ANSI entry points read and write window style bits as a 32-bit Integer.
        ''' </summary>
        Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        ''' <summary>
        ''' A compatible memory DC holds the bitmap for UpdateLayeredWindow. SelectObject returns
        ''' the previously selected object, which should be selected back before the DC is freed
        ''' with DeleteDC and the bitmap with DeleteObject.
        ''' </summary>
        Public Declare Function CreateCompatibleDC Lib "gdi32" Alias "CreateCompatibleDC" (ByVal hDC As IntPtr) As IntPtr
        ''' <summary>
        ''' Every DC taken with GetDC must be returned with ReleaseDC on the same window handle.
        ''' </summary>
        Public Declare Function GetDC Lib "user32" Alias "GetDC" (ByVal hWnd As IntPtr) As IntPtr
        Public Declare Function SelectObject Lib "gdi32" Alias "SelectObject" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
        Public Declare Function ReleaseDC Lib "user32" Alias "ReleaseDC" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Public Declare Function DeleteDC Lib "gdi32" Alias "DeleteDC" (ByVal hDC As IntPtr) As Boolean
        Public Declare Function DeleteObject Lib "gdi32" Alias "DeleteObject" (ByVal hObject As IntPtr) As Boolean
        ''' <summary>
        ''' The ByRef structures pass as pointers to the native structures. The point and size give
        ''' the window's new position and extent, and the source point is the origin within the
        ''' memory DC.
        ''' </summary>
        Public Declare Function UpdateLayeredWindow Lib "user32" Alias "UpdateLayeredWindow" (ByVal hWnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As NativePoint, ByRef psize As NativeSize, ByVal hdcSrc As IntPtr, ByRef pptSrc As NativePoint, ByVal crKey As Integer, ByRef pblend As BlendFunction, ByVal dwFlags As Integer) As Boolean
    End Class
End Namespace
