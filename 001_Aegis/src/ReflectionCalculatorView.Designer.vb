Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Partial Class ReflectionCalculatorView
    Inherits ControlledControl

    'Form 重寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
