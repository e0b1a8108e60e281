Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Partial Class ReflectionCalculatorView
    Inherits ControlledControl

    'Form 重寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso teg IsNot Nothing Then
                teg.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 設計工具所需的
    Private teg As System.ComponentModel.IContainer

End Class
