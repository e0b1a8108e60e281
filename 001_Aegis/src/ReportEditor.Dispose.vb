' Disposes the form's component container when managed resources are being released, then passes
' disposal on to the base class.
Option Strict Off
Option Explicit On

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass

    Private pev As System.ComponentModel.IContainer

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped during finalization (disposing False) or when no container was created.
            If disposing AndAlso pev IsNot Nothing Then
                pev.Dispose()
            End If
        Finally
            ' Placed in Finally so the base class still disposes even if the container's Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
