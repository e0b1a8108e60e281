Partial Class ReflectionViewControl
    Inherits ControlledControl

    'Control 將取代 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso sss IsNot Nothing Then
                sss.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    'Windows Form 設計工具所需的
    Private sss As System.ComponentModel.IContainer

End Class
