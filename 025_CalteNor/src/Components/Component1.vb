' Defines a designer-managed component whose only state is a container of child components;
' InitializeComponent creates the container, and Dispose releases it along with the component.
Imports CalteNor
Namespace Global.Components

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Friend Class Component1
        Inherits System.ComponentModel.Component

        'Component overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' This sits in Finally so the base component is still disposed even if disposing
                ' the container throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

    End Class

End Namespace
