' Declares User32 imports to register a window message and post it, with a broadcast handle so one
' post reaches every top-level window.
Imports System.Runtime.InteropServices

Friend Class NativeMethods
    Public Const HWND_BROADCAST As Integer = 65535
    Public Shared ReadOnly RegisteredMessage As Integer = RegisterWindowMessage("")

    <DllImport("User32", EntryPoint:="PostMessage")>
    Public Shared Function PostMessage(hwnd As IntPtr, msg As Integer, wparam As IntPtr, lparam As IntPtr) As Boolean
    End Function

    <DllImport("User32", EntryPoint:="RegisterWindowMessage")>
    Public Shared Function RegisterWindowMessage(message As String) As Integer
    End Function
End Class
