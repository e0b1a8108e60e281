Namespace Notification
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FaddingDialogBase
    Inherits System.Windows.Forms.Form

    '-----------------------------------------
    Dim components As System.ComponentModel.IContainer
    '-----------------------------------------
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    '-----------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Text = c.bs.czy(1784)
    End Sub

End Class
End Namespace
