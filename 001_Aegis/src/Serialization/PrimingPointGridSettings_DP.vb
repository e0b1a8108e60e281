' Stores priming point grid settings in a serializable form and rebuilds them. The constructor, or
' GetDataPackage, copies the grid units and display mode as integers, the manual-edit prompt flag,
' and each column's display settings as a column data package: a
' DecimalUnitColumnDisplaySettingsDP for the position column and BasicColumnDisplaySettingsDP for
' all the others. LoadFromDataPackage first builds a PrimingPointsGridSettings from the enums and
' the flag. It then loads each unpacked column package into the matching column object that this
' new instance already holds.
Namespace Serialization
Partial Public Class PrimingPointGridSettings_DP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As PrimingPointsGridSettings)
            ' With Nothing, every property keeps its default: both integers 0, the flag False and
            ' every column package Nothing.
            If p Is Nothing Then Return
            ' Enums are stored as their integer values, so a package can be written without the
            ' enum types and cast back on load.
            Units = p.Units
            DisplayMode = p.DisplayMode
            PromptToKeepManualEdits = p.PromptToKeepManualEdits
            ' Only the position column carries decimal-unit settings, so it alone uses
            ' DecimalUnitColumnDisplaySettingsDP.
            PositionColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.PrimingPointPositionColumnSettings)
            DelayColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.DelayColumnSettings)
            DelayNumberColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.DelayNumberColumnSettings)
            ChargeIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeIDColumnSettings)
            OrderIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.OrderIDColumnSettings)
            DetonatorColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.DetonatorColumnSettings)
            PrimerColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.PrimerColumnSettings)
            SlotColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.SlotColumnSettings)
            BlastColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.BlastColumnSettings)
            HoleIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.HoleIDColumnSettings)
            PrimerIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.PrimerIDColumnSettings)
            DetonatorIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.DetonatorIDColumnSettings)
        End Sub
    'Display Column Settings
    Public Property PositionColumnSettings As DecimalUnitColumnDisplaySettingsDP
    ''' <summary>
    ''' Each basic column package below maps one to one onto the PrimingPointsGridSettings property
    ''' of the same name.
    ''' </summary>
    Public Property DelayColumnSettings As BasicColumnDisplaySettingsDP
    Public Property DelayNumberColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property OrderIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property DetonatorColumnSettings As BasicColumnDisplaySettingsDP
    Public Property PrimerColumnSettings As BasicColumnDisplaySettingsDP
    Public Property SlotColumnSettings As BasicColumnDisplaySettingsDP
    Public Property BlastColumnSettings As BasicColumnDisplaySettingsDP
    Public Property HoleIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property PrimerIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property DetonatorIDColumnSettings As BasicColumnDisplaySettingsDP

    ''' <summary> The PrimingPointGridDisplayMode enum value cast to an integer. </summary>
    Public Property DisplayMode As Integer

    ''' <summary> Determines if the User may get a prompt upon changing a user edited value ontop 
    ''' of a Priming Rule value. </summary>
    Public Property PromptToKeepManualEdits As Boolean

    ''' <summary> The value of the AwesomeGridEnumerations.GridUnits enum value cast as an Integer. </summary>
    Public Property Units As Integer

    ''' <summary>
    ''' Same as calling the constructor, so Nothing gives an empty package, not Nothing.
    ''' </summary>
    Public Shared Function GetDataPackage(settings As PrimingPointsGridSettings) As PrimingPointGridSettings_DP
        Return New PrimingPointGridSettings_DP(settings)
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As PrimingPointGridSettings_DP) As PrimingPointsGridSettings
        ' A missing package gives Nothing, not default settings.
        If dataPackage Is Nothing Then
            Return Nothing
        End If

        ' The integers are cast back with CType and no range check, so any stored integer comes
        ' through unchanged as an enum value, even one with no named member.
        Dim settings As New PrimingPointsGridSettings With
            {
                .Units = CType(dataPackage.Units, CalteNor.AwesomeGridEnumerations.GridUnits),
                .DisplayMode = CType(dataPackage.DisplayMode, PrimingPointsGridSettings.PrimingPointGridDisplayMode),
                .PromptToKeepManualEdits = dataPackage.PromptToKeepManualEdits
            }

        ' Load writes into the column settings objects the new instance already holds instead of
        ' replacing them, so the settings object must be built before these calls.
        settings.PrimingPointPositionColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.PositionColumnSettings))
        settings.DelayColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.DelayColumnSettings))
        settings.DelayNumberColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.DelayNumberColumnSettings))
        settings.ChargeIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeIDColumnSettings))
        settings.OrderIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.OrderIDColumnSettings))
        settings.DetonatorColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.DetonatorColumnSettings))
        settings.PrimerColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.PrimerColumnSettings))
        settings.SlotColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.SlotColumnSettings))
        settings.BlastColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.BlastColumnSettings))
        settings.HoleIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.HoleIDColumnSettings))
        settings.PrimerIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.PrimerIDColumnSettings))
        settings.DetonatorIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.DetonatorIDColumnSettings))

        Return settings
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' The single type this package reads and writes.
        Return {GetType(PrimingPointsGridSettings).FullName}
    End Function
End Class
End Namespace
