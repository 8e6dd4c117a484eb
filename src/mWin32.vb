' Declares the Win32 constants, SendMessage overloads and HDITEM layout needed to talk to a list
' view's header control, plus the winmm mciSendString entry point.
Imports System.Runtime.InteropServices
Module mWin32

    Friend Const LVM_FIRST As Integer = &H1000
    ''' <summary>
    ''' LVM_GETHEADER, sent to a list view, returns the header control's handle; HDM_GETITEM and
    ''' HDM_SETITEM are then sent to that handle.
    ''' </summary>
    Friend Const LVM_GETHEADER As Integer = (LVM_FIRST + 31)

    Friend Const HDM_FIRST = &H1200
    Friend Const HDM_GETITEM As Integer = (HDM_FIRST + 3)
    Friend Const HDM_SETITEM As Integer = (HDM_FIRST + 4)

    Friend Const WM_PAINT = &HF

    Public Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    ''' <summary>
    ''' The ByRef overload passes HDITEM by reference, so the header can fill it on HDM_GETITEM or
    ''' read it on HDM_SETITEM; mask selects which fields apply.
    ''' </summary>
    Public Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal index As Int32, ByRef phdi As HDITEM) As Int32
    Public Declare Auto Function mciSendString Lib "winmm.dll" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpstrCommand As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpstrReturnString As String, ByVal uReturnLength As Int32, ByVal hwndCallback As Int32) As Int32

    Public Structure HDITEM
        Public mask As UInt32
        Public cxy As Int32
        Public pszText As String
        Public hbm As IntPtr
        Public cchTextMax As Int32
        Public fmt As Int32
        Public lParam As Int32
    End Structure

End Module
