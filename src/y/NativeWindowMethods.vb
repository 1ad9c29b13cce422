Imports System.Runtime.InteropServices

Namespace y
    ''' <summary>
    ''' user32 / gdi32 calls for layered (per-pixel alpha) windows.
    ''' </summary>
    Friend NotInheritable Class NativeWindowMethods
        <StructLayout(LayoutKind.Sequential)>
        Public Structure NativeSize
            Public Width As Integer
            Public Height As Integer
            Public Sub New(ByVal width As Integer, ByVal height As Integer)
                Me.Width = width
                Me.Height = height
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure NativePoint
            Public X As Integer
            Public Y As Integer
            Public Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.X = x
                Me.Y = y
            End Sub
        End Structure

        ''' <summary>BLENDFUNCTION: cym BlendOp, cyn BlendFlags, cyo SourceConstantAlpha, cyp AlphaFormat.</summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)>
        Public Structure BlendFunction
            Public cym As Byte
            Public cyn As Byte
            Public cyo As Byte
            Public cyp As Byte
        End Structure

        Public Declare Function cxt Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Public Declare Function cxu Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        Public Declare Function cxv Lib "gdi32" Alias "CreateCompatibleDC" (ByVal hDC As IntPtr) As IntPtr
        Public Declare Function cxw Lib "user32" Alias "GetDC" (ByVal hWnd As IntPtr) As IntPtr
        Public Declare Function cxx Lib "gdi32" Alias "SelectObject" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
        Public Declare Function cxy Lib "user32" Alias "ReleaseDC" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Public Declare Function cxz Lib "gdi32" Alias "DeleteDC" (ByVal hDC As IntPtr) As Boolean
        Public Declare Function cya Lib "gdi32" Alias "DeleteObject" (ByVal hObject As IntPtr) As Boolean
        Public Declare Function cyb Lib "user32" Alias "UpdateLayeredWindow" (ByVal hWnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As NativePoint, ByRef psize As NativeSize, ByVal hdcSrc As IntPtr, ByRef pptSrc As NativePoint, ByVal crKey As Integer, ByRef pblend As BlendFunction, ByVal dwFlags As Integer) As Boolean
    End Class
End Namespace
