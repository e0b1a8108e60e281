Imports System.ComponentModel

Partial Class DrillRigHoleDiameterCombBox
    Inherits AegisComboBox
#Region "Constructor"
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
#End Region

#Region "GUI_Fields"
    Private components As IContainer
#End Region

#Region "GUI_Control"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
    End Sub
#End Region
End Class
