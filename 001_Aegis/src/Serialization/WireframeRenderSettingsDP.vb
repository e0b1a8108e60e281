' Converts wireframe render settings to and from a package by mapping each conditional style
' through WireframeConditionalStyleDP. Both directions keep the list order.
Imports Aegis.RenderProperties
Imports calmeZo.Aegis.SecurityStrings

Namespace Serialization
    Public Class WireframeRenderSettingsDP
        Public Property ConditionalStyles As List(Of WireframeConditionalStyleDP)

        Public Shared Function GetDataPackage(item As WireframeRenderSettings) As WireframeRenderSettingsDP
            Dim dp As New WireframeRenderSettingsDP()
            ' The package list is built in the same order as the settings' conditional styles and
            ' then assigned in one step.
            Dim styleList As New List(Of WireframeConditionalStyleDP)()
            With dp
                For Each style In item.ConditionalStyles
                    styleList.Add(WireframeConditionalStyleDP.GetDataPackage(style))
                Next
                .ConditionalStyles = styleList
            End With
            Return dp
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As WireframeRenderSettingsDP) As WireframeRenderSettings
            ' A Nothing package gives Nothing instead of empty settings.
            If dataPackage Is Nothing Then
                Return Nothing
            Else
                Dim item = New WireframeRenderSettings

                Dim wls = New List(Of WireframeConditionalStyle)()
                For Each styleDp In dataPackage.ConditionalStyles
                    wls.Add(WireframeConditionalStyleDP.LoadFromDataPackage(styleDp))
                Next
                ' A new list replaces the settings' ConditionalStyles, so nothing from a previous
                ' list remains.
                item.ConditionalStyles = wls
                Return item
            End If
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {NameOf(WireframeRenderSettings)}
        End Function
    End Class
End Namespace
