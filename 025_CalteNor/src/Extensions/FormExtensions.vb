' Adds Form extensions that center a form over a parent control or its screen, and that apply an
' across-first tab order through TabOrderManager; the module's shared constructor validates the
' license first.
Option Strict On
Option Explicit On
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Namespace Extensions
    <LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Module FormExtensions

        Sub New()
            LicenseManager.Validate(GetType(FormExtensions))
        End Sub

        <Extension()> Public Sub CenterForm(ByRef child As System.Windows.Forms.Form, Optional ByRef parent As System.Windows.Forms.Control = Nothing)
            Dim rect As System.Drawing.Rectangle
            Dim x_position As Integer

            Dim y_position As Integer
            If child IsNot Nothing Then
                If (parent IsNot Nothing) Then
                    ' Uses screen coordinates to match a top-level form's Location.
                    rect = parent.RectangleToScreen(parent.ClientRectangle)
                Else
                    rect = System.Windows.Forms.Screen.FromPoint(child.Location).WorkingArea()
                End If
                ' Integer division centers the form: Left 100, Width 800 and a form width of 300
                ' give 350, and a larger form gets a negative offset and overhangs both sides.
                x_position = rect.Left + ((rect.Width - child.Width) \ 2)

                y_position = rect.Top + ((rect.Height - child.Height) \ 2)

                child.Location = New Point(x_position, y_position)
            End If

        End Sub

        <Extension()> Public Sub SetTabOrder(ByRef child As System.Windows.Forms.Form)
            Dim tab_mgr As New CalteNor.Components.TabOrderManager(child)
            tab_mgr.SetTabOrder(CalteNor.Components.TabOrderManager.TabScheme.AcrossFirst)

        End Sub

    End Module


End Namespace
