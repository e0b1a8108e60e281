' Windows Forms button that can check whether the current Windows identity is in the
' Administrators role, and can make its native button draw the shield icon by sending
' BCM_SETSHIELD through SendMessage.
Imports System
Imports System.Windows.Forms
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Principal

Namespace Common.Components
Public Class UACElevatedButton
    Inherits System.Windows.Forms.Button

    <DllImport("user32.dll")> _
    Private Shared Function SendMessage(ByVal hWnd As System.Runtime.InteropServices.HandleRef, ByVal msg As UInt32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    Const BCM_SETSHIELD = &H160C

    Dim m_Msg As UInt32 = BCM_SETSHIELD

    Private Function IsElevated() As Boolean
        Dim id As WindowsIdentity = WindowsIdentity.GetCurrent()
        Dim p As WindowsPrincipal = New WindowsPrincipal(id)
        Return p.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    Private Sub SetShield()
        Dim wParam As IntPtr
        ' A nonzero lParam asks the button to show the shield; zero would hide it.
        Dim lParam As New IntPtr(1)

        wParam = New IntPtr(0)
        ' HandleRef keeps this control alive until the native call returns; reading Handle creates
        ' the window handle if it doesn't exist yet.
        SendMessage(New System.Runtime.InteropServices.HandleRef(Me, Me.Handle), m_Msg, wParam, lParam)
    End Sub
End Class
End Namespace
