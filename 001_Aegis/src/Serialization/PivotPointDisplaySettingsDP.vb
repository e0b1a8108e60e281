' Converts pivot point display settings to and from a serializable package. It copies the three
' automatic-name values directly and turns each name format into its own package through
' PivotNameFormatSettingsDP. Both directions take an optional ByRef instance, so a derived package
' or derived settings object can be filled in by these base methods.
' RingViewPivotPointDisplaySettingsDP relies on this.
Imports Aegis.SettingsEnumerations
Imports calmeZo.Aegis.SecurityStrings


Namespace Serialization
    Public Class PivotPointDisplaySettingsDP
        Public Property ShowPivotAutomaticName As Boolean
        Public Property PivotAutomaticNameSequence As PivotPointDisplaySettings.PivotNameSequence
        Public Property PivotAutomaticNameSequenceReverse As Boolean
        Public Property NameTextFormat As List(Of PivotNameFormatSettingsDP)

        ''' <summary>
        ''' A placeholder dummy to create a derived type instance.
        ''' </summary>
        Public Shared Function GetDataPackage(settings As PivotPointDisplaySettings, Optional ByRef instance As PivotPointDisplaySettingsDP = Nothing) As PivotPointDisplaySettingsDP
            ' A caller-supplied instance is written into, so a derived package keeps its own type.
            ' With Nothing, a base package is created and handed back through the ByRef argument.
            If instance Is Nothing Then
                instance = New PivotPointDisplaySettingsDP()
            End If
            instance.ShowPivotAutomaticName = settings.ShowPivotAutomaticName
            instance.PivotAutomaticNameSequence = settings.PivotAutomaticNameSequence
            instance.PivotAutomaticNameSequenceReverse = settings.PivotAutomaticNameSequenceReverse
            ' A new list is assigned on every call, so reusing an instance replaces its formats
            ' instead of appending to them.
            instance.NameTextFormat = New List(Of PivotNameFormatSettingsDP)
            For Each name In settings.NameTextFormats
                instance.NameTextFormat.Add(PivotNameFormatSettingsDP.GetDataPackage(name))
            Next
            Return instance
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As PivotPointDisplaySettingsDP, Optional ByRef instance As PivotPointDisplaySettings = Nothing) As PivotPointDisplaySettings
            If instance Is Nothing Then
                instance = New PivotPointDisplaySettings(False)
            End If
            ' A Nothing package returns the instance unchanged, or a freshly constructed one if
            ' none was passed. Unlike the other packages, it does not return Nothing.
            If dataPackage Is Nothing Then
                Return instance
            Else
                instance.ShowPivotAutomaticName = dataPackage.ShowPivotAutomaticName
                instance.PivotAutomaticNameSequence = dataPackage.PivotAutomaticNameSequence
                instance.PivotAutomaticNameSequenceReverse = dataPackage.PivotAutomaticNameSequenceReverse

                ' Existing formats are cleared first, so the loaded list replaces the current one
                ' instead of adding to it.
                instance.NameTextFormats.Clear()
                For Each name In dataPackage.NameTextFormat
                    instance.NameTextFormats.Add(PivotNameFormatSettingsDP.LoadFromDataPackage(name))
                Next

                ' If the package held no formats, one default PivotNameFormatSettings is added. A
                ' successful load therefore never leaves the format list empty.
                If instance.NameTextFormats.Count = 0 Then
                    instance.NameTextFormats.Add(New PivotNameFormatSettings())
                End If
            End If
            Return instance
        End Function

        ''' <summary>
        ''' Gets the type names that this can be deserialized into on load
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {NameOf(PivotPointDisplaySettings)}
        End Function
    End Class
End Namespace
