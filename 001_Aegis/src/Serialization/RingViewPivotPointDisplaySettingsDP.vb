' Extends the pivot point package with the hole collar pivot line thickness. Both methods pass
' their own instance ByRef to the base methods, which fill the shared fields and name formats, and
' then handle the thickness themselves. The methods are Shadows statics, so they are selected by
' the declared type the caller uses.
Imports calmeZo.Aegis.SecurityStrings


Namespace Serialization
    Public Class RingViewPivotPointDisplaySettingsDP
        Inherits PivotPointDisplaySettingsDP

        Public Property HoleCollarPivotLineThickness As Single

        Public Shared Shadows Function GetDataPackage(settings As RingViewPivotPointDisplaySettings) As RingViewPivotPointDisplaySettingsDP
            Dim dp = New RingViewPivotPointDisplaySettingsDP()
            ' Passing dp makes the base method fill this derived instance instead of creating a
            ' base package.
            PivotPointDisplaySettingsDP.GetDataPackage(settings, dp)
            ' Only the Thickness of the line style is packaged, and none of its other properties.
            dp.HoleCollarPivotLineThickness = settings.HoleCollarPivotLineStyle.Thickness
            Return dp
        End Function

        Public Shared Shadows Function LoadFromDataPackage(dataPackage As RingViewPivotPointDisplaySettingsDP, ByRef instance As RingViewPivotPointDisplaySettings) As RingViewPivotPointDisplaySettings
            If instance Is Nothing Then
                instance = New RingViewPivotPointDisplaySettings(False)
            End If
            If dataPackage Is Nothing Then
                Return instance
            Else
                ' The base method copies the shared values into instance, and the thickness is
                ' then set on the line style object the instance already holds.
                PivotPointDisplaySettingsDP.LoadFromDataPackage(dataPackage, instance)
                instance.HoleCollarPivotLineStyle.Thickness = dataPackage.HoleCollarPivotLineThickness
                Return instance
            End If
        End Function

        Public Shared Shadows Function GetAcceptableTypeNames() As String()
            Return {NameOf(RingViewPivotPointDisplaySettings)}
        End Function
    End Class
End Namespace
