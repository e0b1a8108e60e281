' Designer-generated part of a child settings form that releases its designer components on
' disposal and holds private state for unit conversion, the grid display settings being edited and
' change tracking.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OriginGridSettingsForm
    Inherits ChildFormSuperClass

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, and only when the designer
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base disposal still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private lengthConverter As UUBase.Common.Math.Units.LengthConverter
    Private EditDisplaySettings As GridDisplaySettings
    Private HasChanged As Boolean
    Private ValueChanged As Boolean

End Class
