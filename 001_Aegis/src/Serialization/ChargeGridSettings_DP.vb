' Turns charge grid settings into a package of plain values for serialization, and back again. The
' units, display mode and edit-prompt flag are copied as they are. Each of the eleven column
' settings goes to its matching column package type: four decimal-unit columns (length, collar,
' toe, diameter) and seven basic ones. Restoring first builds new grid settings, then loads each
' restored column into the column object those settings already hold. So the grid settings
' constructor must create every column object before LoadFromDataPackage reaches them.
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Namespace Serialization
Partial Public Class ChargeGridSettings_DP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As ChargeGridSettings)
            ' With Nothing, every column property stays Nothing and Units, DisplayMode and
            ' PromptToKeepManualEdits keep their defaults of 0, 0 and False.
            If p Is Nothing Then Return
            Units = p.Units
            DisplayMode = p.DisplayMode
            PromptToKeepManualEdits = p.PromptToKeepManualEdits
            ' Each column is copied through its own package type's GetDataPackage, which returns
            ' an empty package, not Nothing, when the settings column is Nothing.
            ChargeLengthColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ChargeLengthColumnSettings)
            ChargeCollarColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ChargeCollarColumnSettings)
            ChargeToeColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ChargeToeColumnSettings)
            ChargeIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeIDColumnSettings)
            ChargeOrderIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeOrderIDColumnSettings)
            ChargeExplosiveColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeExplosiveColumnSettings)
            ChargeExplosiveIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeExplosiveIDColumnSettings)
            ChargeSlotColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeSlotColumnSettings)
            ChargeBlastColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeBlastColumnSettings)
            ChargeDiameterColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ChargeDiameterColumnSettings)
            ChargeHoleIDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeHoleIDColumnSettings)
        End Sub
    Public Property ChargeLengthColumnSettings As DecimalUnitColumnDisplaySettingsDP
    Public Property ChargeCollarColumnSettings As DecimalUnitColumnDisplaySettingsDP
    Public Property ChargeToeColumnSettings As DecimalUnitColumnDisplaySettingsDP
    Public Property ChargeIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeOrderIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeExplosiveColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeExplosiveIDColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeSlotColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeBlastColumnSettings As BasicColumnDisplaySettingsDP
    Public Property ChargeDiameterColumnSettings As DecimalUnitColumnDisplaySettingsDP

    Public Property ChargeHoleIDColumnSettings As BasicColumnDisplaySettingsDP

    ''' <summary>
    ''' Units and DisplayMode are kept as plain integers and copied unchanged in both directions.
    ''' </summary>
    Public Property DisplayMode As Integer
    Public Property PromptToKeepManualEdits As Boolean
    Public Property Units As Integer

    Public Shared Function GetDataPackage(settings As ChargeGridSettings) As ChargeGridSettings_DP
        Return New ChargeGridSettings_DP(settings)
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As ChargeGridSettings_DP) As ChargeGridSettings
        If dataPackage Is Nothing Then
            Return Nothing
        Else
            ' The initializer sets the three plain values after the parameterless constructor
            ' runs. That constructor must also supply the column objects whose Load is called
            ' below, or those calls fail.
            Dim settings As New ChargeGridSettings() With {
                .Units = dataPackage.Units,
                .DisplayMode = dataPackage.DisplayMode,
                .PromptToKeepManualEdits = dataPackage.PromptToKeepManualEdits
            }

            ' Each column is rebuilt through its package type and passed to Load on the column
            ' object the settings already hold, instead of replacing that object. A Nothing
            ' package yields Nothing here, and how Load treats that is not decided in this method.
            settings.ChargeLengthColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeLengthColumnSettings))
            settings.ChargeCollarColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeCollarColumnSettings))
            settings.ChargeToeColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeToeColumnSettings))
            settings.ChargeIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeIDColumnSettings))
            settings.ChargeOrderIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeOrderIDColumnSettings))
            settings.ChargeExplosiveColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeExplosiveColumnSettings))
            settings.ChargeExplosiveIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeExplosiveIDColumnSettings))
            settings.ChargeSlotColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeSlotColumnSettings))
            settings.ChargeBlastColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeBlastColumnSettings))
            settings.ChargeDiameterColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeDiameterColumnSettings))
            settings.ChargeHoleIDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeHoleIDColumnSettings))

            Return settings
        End If
    End Function

    ''' <summary>
    ''' A one-element array holding this package type's namespace-qualified name. The nested column
    ''' packages report their own names through their own GetAcceptableTypeNames.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(ChargeGridSettings_DP).FullName}
    End Function
End Class
End Namespace
