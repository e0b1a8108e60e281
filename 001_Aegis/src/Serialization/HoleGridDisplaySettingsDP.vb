' Converts hole grid display settings to and from a flat package of plain properties, one per grid
' column plus the units and the prompt flag. The constructor copies each column of a
' HoleGridDisplaySettings into a child package of the matching kind: basic, decimal, or
' decimal-with-unit. LoadFromDataPackage reverses this by building a fresh settings object and
' calling Load on each of its column objects with the settings rebuilt from the matching child
' package. GetDataPackage and LoadFromDataPackage are the pair callers use, and
' GetAcceptableTypeNames lists the stored type names this package answers to. Adding a column
' means changing the constructor, the property list and LoadFromDataPackage together.
Imports CalteNor
Imports CalteNor.AwesomeGridEnumerations

Namespace Serialization
    Partial Public Class HoleGridDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As HoleGridDisplaySettings)
            ' With no settings the package keeps its defaults: every column package stays Nothing,
            ' PromptToKeepManualEdits is False and Units is 0.
            If p Is Nothing Then Return
            Units = p.Units
            PromptToKeepManualEdits = p.PromptToKeepManualEdits
            ' Each column goes through the package class of its own kind, and LoadFromDataPackage
            ' must use the same kind for the same column, or the types will not match when
            ' loading.
            ApperentRotationColumnSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.ApperentRotationColumnSettings)
            AngleFromHorizontalSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.AngleFromHorizontalSettings)
            CollarOffsetColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.CollarOffsetColumnSettings)
            BreakthroughColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.BreakthroughColumnSettings)
            CollarSpacingNextColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.CollarSpacingNextColumnSettings)
            CollarSpacingPreviousColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.CollarSpacingPreviousColumnSettings)
            DiameterColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.DiameterColumnSettings)
            HorizontalPivotOffsetColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.HorizontalPivotOffsetColumnSettings)
            LengthColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.LengthColumnSettings)
            ToeOffsetColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ToeOffsetColumnSettings)
            ToeSpacingNextColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ToeSpacingNextColumnSettings)
            ToeSpacingPreviousColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ToeSpacingPreviousColumnSettings)
            ' The package property carries a trailing 1 while the settings property does not;
            ' LoadFromDataPackage maps it back the same way, so a rename on either side must keep
            ' this pairing.
            OrderNumberColumnSettings1 = BasicColumnDisplaySettingsDP.GetDataPackage(p.OrderNumberColumnSettings)
            AzimuthColumnSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.AzimuthColumnSettings)
            RotationColumnSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.RotationColumnSettings)
            TiltColumnSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.TiltColumnSettings)
            StatusColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.StatusColumnSettings)
            CommentColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.CommentColumnSettings)
            IDColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.IDColumnSettings)
            PrimingPointCountColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.PrimingPointCountColumnSettings)
            ChargeCountColumnSettings = BasicColumnDisplaySettingsDP.GetDataPackage(p.ChargeCountColumnSettings)
            ExplosiveWeightColumnSettings = DecimalUnitColumnDisplaySettingsDP.GetDataPackage(p.ExplosiveWeightColumnSettings)
            RodCountColumnSettings = DecimalColumnDisplaySettingsDP.GetDataPackage(p.RodCountColumnSettings)
        End Sub
        ''' <summary>
        ''' Public read-write properties, so a package can be filled member by member as well as
        ''' through the constructor; any of the column properties may be Nothing.
        ''' </summary>
        Public Property ApperentRotationColumnSettings As DecimalColumnDisplaySettingsDP
        Public Property AngleFromHorizontalSettings As DecimalColumnDisplaySettingsDP
        Public Property CollarOffsetColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property BreakthroughColumnSettings As BasicColumnDisplaySettingsDP
        Public Property CollarSpacingNextColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property CollarSpacingPreviousColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property DiameterColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property HorizontalPivotOffsetColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property LengthColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property ToeOffsetColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property ToeSpacingNextColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property ToeSpacingPreviousColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property OrderNumberColumnSettings1 As BasicColumnDisplaySettingsDP
        Public Property AzimuthColumnSettings As DecimalColumnDisplaySettingsDP
        Public Property RotationColumnSettings As DecimalColumnDisplaySettingsDP
        Public Property TiltColumnSettings As DecimalColumnDisplaySettingsDP

        Public Property StatusColumnSettings As BasicColumnDisplaySettingsDP
        Public Property CommentColumnSettings As BasicColumnDisplaySettingsDP
        Public Property IDColumnSettings As BasicColumnDisplaySettingsDP
        Public Property PrimingPointCountColumnSettings As BasicColumnDisplaySettingsDP
        Public Property ChargeCountColumnSettings As BasicColumnDisplaySettingsDP
        Public Property ExplosiveWeightColumnSettings As DecimalUnitColumnDisplaySettingsDP
        Public Property RodCountColumnSettings As DecimalColumnDisplaySettingsDP

        ''' <summary>
        ''' Copied as is in both directions, with no checks.
        ''' </summary>
        Public Property PromptToKeepManualEdits As Boolean
        ''' <summary>
        ''' Held as a plain Integer and assigned directly in both directions, so no range is
        ''' enforced here.
        ''' </summary>
        Public Property Units As Integer

        ''' <summary>
        ''' Never returns Nothing: a Nothing argument gives an empty package, unlike
        ''' LoadFromDataPackage, which turns Nothing into Nothing.
        ''' </summary>
        Public Shared Function GetDataPackage(settings As HoleGridDisplaySettings) As HoleGridDisplaySettingsDP
            Return New HoleGridDisplaySettingsDP(settings)
        End Function
        ''' <summary>
        ''' Rebuilds a settings object. The column objects of the result are filled in place rather
        ''' than replaced.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As HoleGridDisplaySettingsDP) As HoleGridDisplaySettings
            ' A missing package gives no settings at all, rather than a default settings object.
            If dataPackage Is Nothing Then
                Return Nothing
            End If
            ' Only the two scalar values are set in the initializer, because the column properties
            ' are filled by calling Load on objects the new settings must already hold; if one of
            ' them were Nothing, the calls below would fail.
            Dim ret As New HoleGridDisplaySettings With {
                        .Units = dataPackage.Units,
                        .PromptToKeepManualEdits = dataPackage.PromptToKeepManualEdits
                    }
            ' A package built from Nothing holds Nothing in every column property, so this step
            ' relies on each column package's LoadFromDataPackage and each column's Load to cope
            ' with that value.
            ret.ApperentRotationColumnSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ApperentRotationColumnSettings))
            ret.AngleFromHorizontalSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.AngleFromHorizontalSettings))
            ret.CollarOffsetColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.CollarOffsetColumnSettings))
            ret.BreakthroughColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.BreakthroughColumnSettings))
            ret.CollarSpacingNextColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.CollarSpacingNextColumnSettings))
            ret.CollarSpacingPreviousColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.CollarSpacingPreviousColumnSettings))
            ret.DiameterColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.DiameterColumnSettings))
            ret.HorizontalPivotOffsetColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.HorizontalPivotOffsetColumnSettings))
            ret.LengthColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.LengthColumnSettings))
            ret.ToeOffsetColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ToeOffsetColumnSettings))
            ret.ToeSpacingNextColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ToeSpacingNextColumnSettings))
            ret.ToeSpacingPreviousColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ToeSpacingPreviousColumnSettings))
            ' The reverse of the constructor's mapping: OrderNumberColumnSettings1 in the package
            ' feeds OrderNumberColumnSettings in the settings.
            ret.OrderNumberColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.OrderNumberColumnSettings1))
            ret.AzimuthColumnSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.AzimuthColumnSettings))
            ret.RotationColumnSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.RotationColumnSettings))
            ret.TiltColumnSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.TiltColumnSettings))

            ' The remaining columns follow the same pattern, each loaded through the package class
            ' of the kind it was saved with.
            ret.StatusColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.StatusColumnSettings))
            ret.CommentColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.CommentColumnSettings))
            ret.IDColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.IDColumnSettings))
            ret.PrimingPointCountColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.PrimingPointCountColumnSettings))
            ret.ChargeCountColumnSettings.Load(BasicColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ChargeCountColumnSettings))
            ret.ExplosiveWeightColumnSettings.Load(DecimalUnitColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.ExplosiveWeightColumnSettings))
            ret.RodCountColumnSettings.Load(DecimalColumnDisplaySettingsDP.LoadFromDataPackage(dataPackage.RodCountColumnSettings))

            ' The order of the Load calls above does not matter for the result, since each touches
            ' only its own column.
            Return ret
        End Function
        ''' <summary>
        ''' The name the hole grid settings were saved under before they had their own package:
        ''' the class BlastHoleGridStyleSettings of the CATIA blasting state.
        ''' </summary>
        Public Const LegacyHoleGridSettingsTypeName As String = "Aegis.AppStates.CATIAAppStateBlasting.BlastHoleGridStyleSettings"

        ''' <summary>
        ''' The names accepted: this package's own and the legacy BlastHoleGridStyleSettings.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            ' The own name comes from GetType, so renaming this class or its namespace changes it,
            ' while the legacy name is a fixed string that keeps matching older saves. A new array
            ' is built on each call, so a caller may change the one it gets without affecting
            ' later calls.
            Return New String() _
                    {
                        GetType(HoleGridDisplaySettingsDP).FullName,
                        LegacyHoleGridSettingsTypeName
                    }
        End Function

    End Class

End Namespace
