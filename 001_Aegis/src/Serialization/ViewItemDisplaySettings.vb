' Converts the display settings of three kinds of view item (blast plan, long section and plan) to
' and from DP objects that hold only plain data. Each DP class mirrors its settings type:
' GetDataPackage copies the two ring-set Boolean flags and hands each nested settings object to
' that object's own DP converter. LoadFromDataPackage does the reverse and returns Nothing when
' given a Nothing package. During loading, the wireframe, polyline and annotated-point settings
' are assigned only when the package holds them, so the values the new settings object was
' constructed with stay in place otherwise. GetAcceptableTypeNames gives the DP class's own simple
' type name.
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Namespace Serialization
''' <summary>
''' Blast plan variant, which has no adjacent-ring settings, unlike the other two classes.
''' </summary>
Public Class BlastPlanViewItemDisplaySettingsDP
    ''' <summary>
    ''' These flags are copied as they are in both directions, and no converter here reads them.
    ''' </summary>
    Property UseRingSetGridSettings As Boolean
    Property UseRingSetRingMarkerLineSettings As Boolean

    Property RingMarkerLineDisplaySettings As RingMarkerLineDisplaySettingsDP
    Property GridSettings As GridDisplaySettingsDP

    Property WireframeRenderSettings As WireframeRenderSettingsDP

    Property PolylineRenderSettings As PolylineRenderSettingsDP
    Property AnnotatedPointDisplaySettings As AnnotatedPointDisplaySettingsDp
    ''' <summary>
    ''' The item must not be Nothing, because its members are read directly. Every nested object is
    ''' converted unconditionally, so how a Nothing nested object is handled is left to each DP
    ''' type's GetDataPackage.
    ''' </summary>
    Shared Function GetDataPackage(item As BlastPlanViewItemDisplaySettings) As BlastPlanViewItemDisplaySettingsDP
        Return New BlastPlanViewItemDisplaySettingsDP With {
            .UseRingSetGridSettings = item.UseRingSetGridSettings,
            .UseRingSetRingMarkerLineSettings = item.UseRingSetRingMarkerLineSettings,
            .RingMarkerLineDisplaySettings = RingMarkerLineDisplaySettingsDP.GetDataPackage(item.RingMarkerLineSettings),
            .GridSettings = GridDisplaySettingsDP.GetDataPackage(item.GridSettings),
            .WireframeRenderSettings = WireframeRenderSettingsDP.GetDataPackage(item.WireframeRenderSettings),
            .PolylineRenderSettings = PolylineRenderSettingsDP.GetDataPackage(item.PolylineRenderSettings),
            .AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.GetDataPackage(item.AnnotatedPointDisplaySettings)
        }
    End Function
    ''' <summary>
    ''' A Nothing package gives Nothing rather than a default settings object, so callers must check
    ''' the result.
    ''' </summary>
    Shared Function LoadFromDataPackage(dp As BlastPlanViewItemDisplaySettingsDP) As BlastPlanViewItemDisplaySettings
        If dp Is Nothing Then Return Nothing
        ' Ring marker and grid packages are passed on even when they are Nothing. Any handling of
        ' their absence therefore happens inside those converters, and what they return replaces
        ' the constructor's values.
        Dim dsp = New BlastPlanViewItemDisplaySettings() _
        With {.UseRingSetGridSettings = dp.UseRingSetGridSettings,
            .UseRingSetRingMarkerLineSettings = dp.UseRingSetRingMarkerLineSettings,
            .RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerLineDisplaySettings),
            .GridSettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.GridSettings)
         }
        ' These three guards let a package saved without these members still load, keeping the new
        ' object's own wireframe, polyline and annotated-point values instead of overwriting them.
        If Not dp.WireframeRenderSettings Is Nothing Then dsp.WireframeRenderSettings = WireframeRenderSettingsDP.LoadFromDataPackage(dp.WireframeRenderSettings)
        If Not dp.PolylineRenderSettings Is Nothing Then dsp.PolylineRenderSettings = PolylineRenderSettingsDP.LoadFromDataPackage(dp.PolylineRenderSettings)
        If Not dp.AnnotatedPointDisplaySettings Is Nothing Then dsp.AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.LoadFromDataPackage(dp.AnnotatedPointDisplaySettings)
        Return dsp
    End Function
    ''' <summary>
    ''' GetType(...).Name is the simple class name without its namespace, so the array holds exactly
    ''' one entry, "BlastPlanViewItemDisplaySettingsDP".
    ''' </summary>
    Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(BlastPlanViewItemDisplaySettingsDP).Name}
    End Function
End Class
''' <summary>
''' Long section variant, which adds AdjacentRingSettings to the blast plan member set.
''' </summary>
Public Class LongSectionViewItemDisplaySettingsDP

    Property UseRingSetRingMarkerLineSettings As Boolean
    Property RingMarkerLineDisplaySettings As RingMarkerLineDisplaySettingsDP
    Property UseRingSetGridSettings As Boolean
    Property GridSettings As GridDisplaySettingsDP
    Property AdjacentRingSettings As AdjacentRingsDisplaySettingsDP

    Property WireframeRenderSettings As WireframeRenderSettingsDP

    Property PolylineRenderSettings As PolylineRenderSettingsDP
    Property AnnotatedPointDisplaySettings As AnnotatedPointDisplaySettingsDp
    ''' <summary>
    ''' Same flow as the blast plan converter, plus the adjacent-ring conversion. The item is
    ''' dereferenced without a check, so it must not be Nothing.
    ''' </summary>
    Shared Function GetDataPackage(item As LongSectionViewItemDisplaySettings) As LongSectionViewItemDisplaySettingsDP
        Return New LongSectionViewItemDisplaySettingsDP With {
            .UseRingSetGridSettings = item.UseRingSetGridSettings,
            .UseRingSetRingMarkerLineSettings = item.UseRingSetRingMarkerLineSettings,
            .RingMarkerLineDisplaySettings = RingMarkerLineDisplaySettingsDP.GetDataPackage(item.RingMarkerLineSettings),
            .GridSettings = GridDisplaySettingsDP.GetDataPackage(item.GridSettings),
            .AdjacentRingSettings = AdjacentRingsDisplaySettingsDP.GetDataPackage(item.AdjacentRingSettings),
            .WireframeRenderSettings = WireframeRenderSettingsDP.GetDataPackage(item.WireframeRenderSettings),
            .PolylineRenderSettings = PolylineRenderSettingsDP.GetDataPackage(item.PolylineRenderSettings),
            .AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.GetDataPackage(item.AnnotatedPointDisplaySettings)
        }
    End Function
    ''' <summary>
    ''' Returns Nothing for a Nothing package. Otherwise it builds a fresh settings object and fills
    ''' it in two stages: the With block first, then the guarded assignments.
    ''' </summary>
    Shared Function LoadFromDataPackage(dp As LongSectionViewItemDisplaySettingsDP) As LongSectionViewItemDisplaySettings
        If dp Is Nothing Then Return Nothing
        Dim dsp = New LongSectionViewItemDisplaySettings()
        With dsp
            .UseRingSetGridSettings = dp.UseRingSetGridSettings
            .UseRingSetRingMarkerLineSettings = dp.UseRingSetRingMarkerLineSettings
            .RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerLineDisplaySettings)
            .GridSettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.GridSettings)
            ' Unlike the three guarded members below, a missing adjacent-ring package sets the
            ' property to Nothing, replacing whatever the constructor set. Code that reads
            ' AdjacentRingSettings after loading must allow for Nothing.
            .AdjacentRingSettings = If(dp.AdjacentRingSettings Is Nothing, Nothing, AdjacentRingsDisplaySettingsDP.LoadFromDataPackage(dp.AdjacentRingSettings))
        End With
        ' A missing wireframe package leaves the constructor's value in place, and the same holds
        ' for polyline and annotated point on the next lines.
        If Not dp.WireframeRenderSettings Is Nothing Then dsp.WireframeRenderSettings = WireframeRenderSettingsDP.LoadFromDataPackage(dp.WireframeRenderSettings)

        If Not dp.PolylineRenderSettings Is Nothing Then dsp.PolylineRenderSettings = PolylineRenderSettingsDP.LoadFromDataPackage(dp.PolylineRenderSettings)
        If Not dp.AnnotatedPointDisplaySettings Is Nothing Then dsp.AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.LoadFromDataPackage(dp.AnnotatedPointDisplaySettings)
        Return dsp
    End Function
    ''' <summary>
    ''' Returns the single name "LongSectionViewItemDisplaySettingsDP", taken from the type itself,
    ''' so renaming the class changes this value.
    ''' </summary>
    Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(LongSectionViewItemDisplaySettingsDP).Name}
    End Function
End Class
''' <summary>
''' Plan variant, with the same members as the long section class, written with separate statements
''' instead of object initialisers.
''' </summary>
Public Class PlanViewItemDisplaySettingsDP
    Property UseRingSetGridSettings As Boolean
    Property UseRingSetRingMarkerLineSettings As Boolean

    Property RingMarkerLineDisplaySettings As RingMarkerLineDisplaySettingsDP
    Property GridSettings As GridDisplaySettingsDP
    Property AdjacentRingSettings As AdjacentRingsDisplaySettingsDP
    Property WireframeRenderSettings As WireframeRenderSettingsDP
    Property PolylineRenderSettings As PolylineRenderSettingsDP
    Property AnnotatedPointDisplaySettings As AnnotatedPointDisplaySettingsDp
    Shared Function GetDataPackage(item As PlanViewItemDisplaySettings) As PlanViewItemDisplaySettingsDP
        ' Each nested object is converted by its own DP type, and the item must not be Nothing.
        Dim dp = New PlanViewItemDisplaySettingsDP
        dp.UseRingSetGridSettings = item.UseRingSetGridSettings
        dp.UseRingSetRingMarkerLineSettings = item.UseRingSetRingMarkerLineSettings
        dp.RingMarkerLineDisplaySettings = RingMarkerLineDisplaySettingsDP.GetDataPackage(item.RingMarkerLineSettings)
        dp.GridSettings = GridDisplaySettingsDP.GetDataPackage(item.GridSettings)
        dp.AdjacentRingSettings = AdjacentRingsDisplaySettingsDP.GetDataPackage(item.AdjacentRingSettings)
        dp.WireframeRenderSettings = WireframeRenderSettingsDP.GetDataPackage(item.WireframeRenderSettings)
        dp.PolylineRenderSettings = PolylineRenderSettingsDP.GetDataPackage(item.PolylineRenderSettings)
        dp.AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.GetDataPackage(item.AnnotatedPointDisplaySettings)
        Return dp
    End Function

    ''' <summary>
    ''' Gives Nothing for a Nothing package, and otherwise follows the same rules as the long
    ''' section loader.
    ''' </summary>
    Shared Function LoadFromDataPackage(dp As PlanViewItemDisplaySettingsDP) As PlanViewItemDisplaySettings
        If dp Is Nothing Then Return Nothing
        Dim dsp = New PlanViewItemDisplaySettings()
        With dsp
            .UseRingSetGridSettings = dp.UseRingSetGridSettings

            .UseRingSetRingMarkerLineSettings = dp.UseRingSetRingMarkerLineSettings
            .RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerLineDisplaySettings)
            .GridSettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.GridSettings)
            ' As in the long section loader, a missing adjacent-ring package yields Nothing rather
            ' than the constructor's value.
            If dp.AdjacentRingSettings Is Nothing Then
                .AdjacentRingSettings = Nothing
            Else
                .AdjacentRingSettings = AdjacentRingsDisplaySettingsDP.LoadFromDataPackage(dp.AdjacentRingSettings)
            End If
        End With
        ' Only a package that is present overwrites the constructor's wireframe settings. Polyline
        ' and annotated point below follow the same rule.
        If Not dp.WireframeRenderSettings Is Nothing Then
            dsp.WireframeRenderSettings = WireframeRenderSettingsDP.LoadFromDataPackage(dp.WireframeRenderSettings)

        End If
        If Not dp.PolylineRenderSettings Is Nothing Then

            dsp.PolylineRenderSettings = PolylineRenderSettingsDP.LoadFromDataPackage(dp.PolylineRenderSettings)
        End If
        If Not dp.AnnotatedPointDisplaySettings Is Nothing Then

            dsp.AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettingsDp.LoadFromDataPackage(dp.AnnotatedPointDisplaySettings)
        End If
        Return dsp

    End Function
    ''' <summary>
    ''' Returns one name, "PlanViewItemDisplaySettingsDP", the simple name of this class without its
    ''' namespace.
    ''' </summary>
    Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(PlanViewItemDisplaySettingsDP).Name}
    End Function
End Class
End Namespace
