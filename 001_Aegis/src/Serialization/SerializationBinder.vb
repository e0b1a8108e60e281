' Tells Json.NET which stored type names map to which .NET types when project and settings data is
' written and read back. DefineMappings adds to the base class's mappings with one AddMappings
' call per data type. Most calls pair a type with the assembly name "Aegis" and the names that the
' type itself returns from GetAcceptableTypeNames. SerializationSettings takes the shared default
' settings, attaches a new binder and turns on object type names, so every object is written with
' a $type and resolved through these mappings when read. The Get...Mappings functions each build a
' one-entry TypeSpecifier list for a ring set parameter type, and two of them feed DefineMappings.
Option Explicit On

Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Imports calmeZo.Aegis.UI.Assets
Imports UU_CAD.Serialization
Imports UUBase.Common.Serialization.JSONHelper

Namespace Serialization
    ''' <summary>
    ''' Inherits the name-to-type lookup from UUBase.Serialization.SerializationBinder and only adds
    ''' entries to it, so Json.NET binding itself happens in the base class.
    ''' </summary>
    Public Class SerializationBinder
        Inherits UUBase.Serialization.SerializationBinder

        ''' <summary>
        ''' Each entry gives an assembly name and a list of accepted type names, and links them to
        ''' the generic type argument. The third argument is True for some types and False for
        ''' others, so keep each type's value as it stands when moving or copying a line.
        ''' </summary>
        Protected Overrides Sub DefineMappings()
            ' Runs first, so the base class's own mappings are in place before any Aegis type is
            ' added.
            MyBase.DefineMappings()
            ' The CAD mesh and plane types are registered under the assembly name
            ' "UU_CAD.Serialization", not "Aegis". Each is followed by its Aegis counterpart,
            ' which is registered under "Aegis".
            Me.AddMappings(Of CADMeshDP)("UU_CAD.Serialization", CADMeshDP.GetAcceptableTypeNames, True)
            Me.AddMappings(Of AegisMeshDP)("Aegis", AegisMeshDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of CADPlaneDP)("UU_CAD.Serialization", CADPlaneDP.GetAcceptableTypeNames, True)
            Me.AddMappings(Of AegisPlaneDP)("Aegis", AegisPlaneDP.GetAcceptableTypeNames, False)
            ' The names here come from GetCreateRingsetDotNetBarParameterMappings in this class,
            ' not from the type. So a stored
            ' "Aegis.CreateRingSet.CreateRingSet5.DotNetBarform.CachedRingsetParameters2" resolves
            ' to CreateRingSet5.CachedRingsetParameters2, whose path has no DotNetBarform segment.
            Me.AddMappings(Of CreateRingSet5.CachedRingsetParameters2)(GetCreateRingsetDotNetBarParameterMappings, False)
            ' The accepted name comes from GetRingsetDotNetBarParametersMappings, and it ends in
            ' "DotNetBarform.DataSaveClass2". It still binds to CreateRingSet5.DataSaveClass, so
            ' editing that string changes which stored name reaches this type.
            Me.AddMappings(Of CreateRingSet5.DataSaveClass)(GetRingsetDotNetBarParametersMappings, True)
            Me.AddMappings(Of BlockModelEvaluationRingsDP)("Aegis", BlockModelEvaluationRingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingMeshResultsDP)("Aegis", RingMeshResultsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of MeshResultsDP)("Aegis", MeshResultsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ReflectionCalculatorDP)("Aegis", ReflectionCalculatorDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AttenuationCalculatorDP)("Aegis", AttenuationCalculatorDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of OverlapCalculatorDP)("Aegis", OverlapCalculatorDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of UnitChargeCalculatorDP)("Aegis", UnitChargeCalculatorDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RadialBreakCalculatorDP)("Aegis", RadialBreakCalculatorDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BlastDesignWorkflowDP)("Aegis", BlastDesignWorkflowDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of DefineInputsStepDP)("Aegis", DefineInputsStepDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BreakStepDP)("Aegis", BreakStepDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ReflectionStepDP)("Aegis", ReflectionStepDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AttenuationDatapointDP)("Aegis", AttenuationDatapointDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of StrengthVariationGridDP)("Aegis", StrengthVariationGridDP.GetAcceptableTypeNames, False)
            ' From here the workbook and timing item types are passed True, unlike the surrounding
            ' calculator and step types, which are passed False.
            Me.AddMappings(Of BreakWorkbookDP)("Aegis", BreakWorkbookDP.GetAcceptableTypeNames, True)
            Me.AddMappings(Of BlastTimingItemDP)("Aegis", BlastTimingItemDP.GetAcceptableTypeNames, True)
            ' The display settings types that follow each supply their own accepted names and are
            ' registered under "Aegis" with False.
            Me.AddMappings(Of AxisDisplaySettingsDP)("Aegis", AxisDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of GridDisplaySettingsDP)("Aegis", GridDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingViewDisplaySettingsDP)("Aegis", RingViewDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PlanViewDisplaySettingsDP)("Aegis", PlanViewDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of LongSectionViewDisplaySettingsDP)("Aegis", LongSectionViewDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ProjectDisplaySettingsDP)("Aegis", ProjectDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of TimingViewSettingsDP)("Aegis", TimingViewSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of TimingGridSettingsDP)("Aegis", TimingGridSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of TimingManagerSettingsDP)("Aegis", TimingManagerSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PlanViewItemDisplaySettingsDP)("Aegis", PlanViewItemDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of CompassOverlaySettingsDP)("Aegis", CompassOverlaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingsetHolesDisplaySettingsDP)("Aegis", RingsetHolesDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingsetHoleTimingLabelDisplayStyleDP)("Aegis", RingsetHoleTimingLabelDisplayStyleDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingNameDisplaySettingsDP)("Aegis", RingNameDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingMarkersDisplaySettingsDP)("Aegis", RingMarkersDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingMarkerScreenElementSettingsDP)("Aegis", RingMarkerScreenElementSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ScaleOverlaySettingsDP)("Aegis", ScaleOverlaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingsetHolesColoredByExplosiveDrawingSettingsDP)("Aegis", RingsetHolesColoredByExplosiveDrawingSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of HolesPositioningSettingsDP)("Aegis", HolesPositioningSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingSetDisplaySettingsDP)("Aegis", RingSetDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingMarkerLineDisplaySettingsDP)("Aegis", RingMarkerLineDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of HoleMarkerDisplaySettingsDP)("Aegis", HoleMarkerDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AllDefaultSettingsDP)("Aegis", AllDefaultSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AutomaticBehaviorSettingsDP)("Aegis", AutomaticBehaviorSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingOutlineOverlayDisplaySettingsDP)("Aegis", RingOutlineOverlayDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of StopeLayoutGrid_Settings_DP)("Aegis", StopeLayoutGrid_Settings_DP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingViewItemDisplaySettingsDP)("Aegis", RingViewItemDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingViewPrimingPointDisplaySettingsDP)("Aegis", RingViewPrimingPointDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of CircleOverlayDisplaySettingsDP)("Aegis", CircleOverlayDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of CircleSettingsDP)("Aegis", CircleSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PointOverlayDisplaySettingsDP)("Aegis", PointOverlayDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of OverlayPointsDisplaySettingsDP)("Aegis", OverlayPointsDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingViewPivotPointDisplaySettingsDP)("Aegis", RingViewPivotPointDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PivotNameFormatSettingsDP)("Aegis", PivotNameFormatSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ChargeGridSettings_DP)("Aegis", ChargeGridSettings_DP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BasicColumnDisplaySettingsDP)("Aegis", BasicColumnDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of DecimalColumnDisplaySettingsDP)("Aegis", DecimalColumnDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of DecimalUnitColumnDisplaySettingsDP)("Aegis", DecimalUnitColumnDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AdjacentRingsDisplaySettingsDP)("Aegis", AdjacentRingsDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PrimingRuleGridDisplaySettingsDP)("Aegis", PrimingRuleGridDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingViewRemoteDrillingDisplaySettingsDP)("Aegis", RingViewRemoteDrillingDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RemoteDrillingBoundaryDisplaySettingsDP)("Aegis", RemoteDrillingBoundaryDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BlastSettingsDP)("Aegis", BlastSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of HoleGridDisplaySettingsDP)("Aegis", HoleGridDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PrimingPointGridSettings_DP)("Aegis", PrimingPointGridSettings_DP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BlastManagementFormSettingsDP)("Aegis", BlastManagementFormSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BlastManagementPlanViewSettingsDP)("Aegis", BlastManagementPlanViewSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of BlastManagementRingViewSettingsDP)("Aegis", BlastManagementRingViewSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingsetHoleAndBlastLabelsDisplaySettingsDP)("Aegis", RingsetHoleAndBlastLabelsDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingHoleNameDisplaySettingsDP)("Aegis", RingHoleNameDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ChargePolylineDisplaySettingsDP)("Aegis", ChargePolylineDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingsetHolesColoredByMultiBlastDrawingSettingsDP)("Aegis", RingsetHolesColoredByMultiBlastDrawingSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RingGlyphDisplaySettingsDP)("Aegis", RingGlyphDisplaySettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of DefaultReportSettingsDP)("Aegis", DefaultReportSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of ReportSettingsDP)("Aegis", ReportSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RemoteDrillingSettingsDP)("Aegis", RemoteDrillingSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of RemoteDrillingBoundaryDP)("Aegis", RemoteDrillingBoundaryDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of IconMappingSettingsDP)("Aegis", IconMappingSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of SVGIconMappingDP)("Aegis", SVGIconMappingDP.GetAcceptableTypeNames, False)
            ' The type is nested in DimensionLinesAppearance, so both the generic argument and the
            ' name source are reached through that containing type.
            Me.AddMappings(Of DimensionLinesAppearance.DimensionLinesAppearanceDP)("Aegis", DimensionLinesAppearance.DimensionLinesAppearanceDP.GetAcceptableTypeNames, False)
            ' The list type is registered under the assembly string "System.Collections.Generic",
            ' not "Aegis". It is given the literal name "Aegis.ProjectHeader" rather than a
            ' GetAcceptableTypeNames result.
            Me.AddMappings(Of List(Of ProjectHeader))("System.Collections.Generic", New String() {"Aegis.ProjectHeader"}, True)
            ' The element type gets the same literal name as the list above, but under the
            ' assembly name "Aegis", and both pass True.
            Me.AddMappings(Of ProjectHeader)("Aegis", New String() {"Aegis.ProjectHeader"}, True)
            Me.AddMappings(Of WireframeConditionalStyleDP)("Aegis", WireframeConditionalStyleDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of WireframeRenderSettingsDP)("Aegis", WireframeRenderSettingsDP.GetAcceptableTypeNames, False)
            ' The polygon, point asset, polyline and point option types are passed True, while
            ' their conditional style and render settings types are passed False.
            Me.AddMappings(Of PolygonOptionsDP)("Aegis", PolygonOptionsDP.GetAcceptableTypeNames, True)
            Me.AddMappings(Of PointAssetDataPackage)("Aegis", PointAssetDataPackage.GetAcceptableTypeNames, True)
            Me.AddMappings(Of PolylineConditionalStyleDP)("Aegis", PolylineConditionalStyleDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PolylineRenderSettingsDP)("Aegis", PolylineRenderSettingsDP.GetAcceptableTypeNames, False)
            Me.AddMappings(Of PolylineOptionsDP)("Aegis", PolylineOptionsDP.GetAcceptableTypeNames, True)
            Me.AddMappings(Of PointConditionalStyleDp)("Aegis", PointConditionalStyleDp.GetAcceptableTypeNames, False)
            Me.AddMappings(Of AnnotatedPointDisplaySettingsDp)("Aegis", AnnotatedPointDisplaySettingsDp.GetAcceptableTypeNames, False)
            ' Last registration, so anything that must follow all Aegis mappings has to be added
            ' after this line.
            Me.AddMappings(Of PointOptionsDp)("Aegis", PointOptionsDp.GetAcceptableTypeNames, True)
        End Sub

        ''' <summary>
        ''' Builds Json.NET settings that write and read type names through this binder. Use it
        ''' wherever data with these types is saved or loaded, so that both directions use the same
        ''' mappings.
        ''' </summary>
        Public Shared Function SerializationSettings() As Newtonsoft.Json.JsonSerializerSettings
            ' Starts from the shared default settings helper and changes only the binder and the
            ' type name handling.
            Dim settings = DefaultJSONSerializationSettingsDefaultAndNullValues()
            ' A new binder is created on every call, so its DefineMappings entries come from this
            ' class rather than from any earlier settings object.
            settings.SerializationBinder = New SerializationBinder
            ' TypeNameHandling.Objects makes Json.NET write a $type for each JSON object but not
            ' for arrays. On reading, that $type is passed to the binder, so a name with no
            ' mapping here cannot be resolved through these entries.
            settings.TypeNameHandling = Newtonsoft.Json.TypeNameHandling.Objects
            Return settings
        End Function

        ''' <summary>
        ''' Maps the list of RingsetParameters under the "calmeZo.Mining_Objects" assembly. The
        ''' stored name is written in Visual Basic "(Of ...)" generic syntax, as the string stands.
        ''' Each call builds a new list, so a caller may change the result without affecting later
        ''' calls.
        ''' </summary>
        Public Function GetRingsetParametersListMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("calmeZo.Mining_Objects", "System.Collections.Generic.List(Of CreateRingSet5.RingsetParameters)")
                })
        End Function

        ''' <summary>
        ''' Gives "Aegis.CreateRingSet.CreateRingSet5.CachedRingsetParameters" under "Aegis" as a
        ''' single TypeSpecifier. Each call returns a new list.
        ''' </summary>
        Public Function GetCreateRingsetParameterMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CreateRingSet5.CachedRingsetParameters")
                })
        End Function

        ''' <summary>
        ''' This is the name source for CachedRingsetParameters2 in DefineMappings. The stored name
        ''' includes the DotNetBarform segment and the "2" suffix, and returning a new list keeps
        ''' changes made by the caller out of later calls.
        ''' </summary>
        Public Function GetCreateRingsetDotNetBarParameterMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CreateRingSet5.DotNetBarform.CachedRingsetParameters2")
                })
        End Function

        ''' <summary>
        ''' Names the CachedRingsetParameters type nested under CopyPlanes.CopyPlanes, a different
        ''' path from the CreateRingSet5 one above, even though the last segment is the same.
        ''' </summary>
        Public Function GetCreateRingsetCopyPlanesParameterMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CopyPlanes.CopyPlanes.CachedRingsetParameters")
                })
        End Function

        ''' <summary>
        ''' Gives "Aegis.CreateRingSet.CreateRingSet5.DataSaveClass" under "Aegis", without the
        ''' DotNetBarform segment used by GetRingsetDotNetBarParametersMappings.
        ''' </summary>
        Public Function GetRingsetParametersMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CreateRingSet5.DataSaveClass")
                })
        End Function

        ''' <summary>
        ''' This is the name source for CreateRingSet5.DataSaveClass in DefineMappings. Its single
        ''' entry ends in "DataSaveClass2", so that stored name resolves to a type whose own name
        ''' has no "2".
        ''' </summary>
        Public Function GetRingsetDotNetBarParametersMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CreateRingSet5.DotNetBarform.DataSaveClass2")
                })
        End Function

        ''' <summary>
        ''' Names the DataSaveClass type nested under CopyPlanes.CopyPlanes under "Aegis". Like the
        ''' others, it returns a new one-entry list on each call.
        ''' </summary>
        Public Function GetRingsetCopyPlanesParametersMappings() As List(Of UUBase.Serialization.TypeSpecifier)
            Return New List(Of UUBase.Serialization.TypeSpecifier)(
            New UUBase.Serialization.TypeSpecifier() _
                {New UUBase.Serialization.TypeSpecifier("Aegis", "Aegis.CreateRingSet.CopyPlanes.CopyPlanes.DataSaveClass")
                })
        End Function
    End Class
End Namespace
