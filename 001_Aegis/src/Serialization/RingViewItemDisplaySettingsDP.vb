' Converts live ring view, long-section view and priming-point display settings objects to and
' from flat data-package classes. Each package class has a shared GetDataPackage that copies a
' settings object into a new package, handing each nested settings object to that object's own
' package class. LoadFromDataPackage goes the other way and returns Nothing when the package is
' Nothing. The ring view package nests the priming-point package, so converting it runs both of
' that package's conversion methods.
Imports System.Drawing.Drawing2D
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects

Namespace Serialization
''' <summary>
''' Represents all settings related to a specific Ring view item, e.g., LongSectionView_Backfill
''' </summary>
Public Class RingViewItemDisplaySettingsDP
    Public Property GridLineDisplaySettings As GridDisplaySettingsDP
    ''' <summary>
    ''' Copied as a plain Integer in both directions, with no range check.
    ''' </summary>
    Public Property GridOverlayToDisplay As Integer
    ''' <summary>
    ''' If true, the settings from DesignerRegistry will be monitored for changes, and the grid displays will be updated.
    ''' </summary>
    Public Property UseDesignerGridDisplaySettings As Boolean
    Public Property UseDesignerPrimingPointDisplaySettings As Boolean
    Public Property PrimingPointDisplaySettings As RingViewPrimingPointDisplaySettingsDP
    Public Property UseDesignerRingOutlineOverlaySettings As Boolean
    Public Property RingOutlineOverlaySettings As RingOutlineOverlayDisplaySettingsDP
    Public Property PivotPointDisplaySettings As RingViewPivotPointDisplaySettingsDP
    Public Property RemoteDrillingDisplaySettings As RingViewRemoteDrillingDisplaySettingsDP
    Public Property AdjacentRingSettings As AdjacentRingsDisplaySettingsDP
    Public Property WireframeRenderSettings As WireframeRenderSettingsDP
    Public Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettingsDP
    Public Property AnnotatedPointDisplaySettings As PointRenderSettings.AnnotatedPointDisplaySettingsDp

    ''' <summary>
    ''' Reads every property of p directly, so p must not be Nothing. How a Nothing nested member is
    ''' handled depends on each nested package's GetDataPackage.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal p As RingViewItemDisplaySettings) As RingViewItemDisplaySettingsDP
        Return New RingViewItemDisplaySettingsDP With
            {
                .GridLineDisplaySettings = GridDisplaySettingsDP.GetDataPackage(p.GridSettings),
                .GridOverlayToDisplay = p.GridOverlayToDisplay,
                .UseDesignerGridDisplaySettings = p.UseDesignerGridDisplaySettings,
                .UseDesignerPrimingPointDisplaySettings = p.UseDesignerPrimingPointDisplaySettings,
                .PrimingPointDisplaySettings = RingViewPrimingPointDisplaySettingsDP.GetDataPackage(p.PrimingPointDisplaySettings),
                .UseDesignerRingOutlineOverlaySettings = p.UseDesignerRingOutlineOverlaySettings,
                .RingOutlineOverlaySettings = RingOutlineOverlayDisplaySettingsDP.GetDataPackage(p.RingOutlineOverlaySettings),
                .PivotPointDisplaySettings = RingViewPivotPointDisplaySettingsDP.GetDataPackage(p.PivotPointsDisplaySettings),
                .RemoteDrillingDisplaySettings = RingViewRemoteDrillingDisplaySettingsDP.GetDataPackage(p.RemoteDrillingDisplaySettings),
                .AdjacentRingSettings = AdjacentRingsDisplaySettingsDP.GetDataPackage(p.AdjacentRingSettings),
                .WireframeRenderSettings = WireframeRenderSettingsDP.GetDataPackage(p.WireframeRenderSettings),
                .PolylineRenderSettings = Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettingsDP.GetDataPackage(p.PolylineRenderSettings),
                .AnnotatedPointDisplaySettings = PointRenderSettings.AnnotatedPointDisplaySettingsDp.GetDataPackage(p.AnnotatedPointDisplaySettings)
            }

    End Function

    ''' <summary>
    ''' If dataPackage is Nothing, the method returns Nothing and leaves settings untouched. Because
    ''' settings is ByRef, a caller passing a Nothing variable gets the newly created instance
    ''' written back into it. A caller passing an existing object has that object updated in place,
    ''' and the same object is returned.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As RingViewItemDisplaySettingsDP, Optional ByRef settings As RingViewItemDisplaySettings = Nothing) As RingViewItemDisplaySettings
        If dataPackage Is Nothing Then Return Nothing
        If (settings Is Nothing) Then settings = New RingViewItemDisplaySettings

        ' These nested assignments always run, so a Nothing member in the package replaces the
        ' current value. For example, a Nothing PrimingPointDisplaySettings makes its loader
        ' return Nothing, which then overwrites the existing object.
        settings.GridSettings = GridDisplaySettingsDP.LoadFromDataPackage(dataPackage.GridLineDisplaySettings)
        settings.GridOverlayToDisplay = dataPackage.GridOverlayToDisplay
        settings.UseDesignerGridDisplaySettings = dataPackage.UseDesignerGridDisplaySettings
        settings.UseDesignerPrimingPointDisplaySettings = dataPackage.UseDesignerPrimingPointDisplaySettings
        settings.PrimingPointDisplaySettings = RingViewPrimingPointDisplaySettingsDP.LoadFromDataPackage(dataPackage.PrimingPointDisplaySettings)
        settings.UseDesignerRingOutlineOverlaySettings = dataPackage.UseDesignerRingOutlineOverlaySettings
        settings.RingOutlineOverlaySettings = RingOutlineOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.RingOutlineOverlaySettings)
        ' Unlike the neighbouring calls, this one passes the current pivot point settings as a
        ' second argument to the nested loader.
        settings.PivotPointsDisplaySettings = RingViewPivotPointDisplaySettingsDP.LoadFromDataPackage(dataPackage.PivotPointDisplaySettings, settings.PivotPointsDisplaySettings)
        settings.RemoteDrillingDisplaySettings = RingViewRemoteDrillingDisplaySettingsDP.LoadFromDataPackage(dataPackage.RemoteDrillingDisplaySettings)

        ' From here on, each assignment is guarded, so when a package leaves one of these members
        ' Nothing, the value already on settings is kept instead of being cleared.
        If (dataPackage.AdjacentRingSettings IsNot Nothing) Then settings.AdjacentRingSettings = AdjacentRingsDisplaySettingsDP.LoadFromDataPackage(dataPackage.AdjacentRingSettings)
        If dataPackage.WireframeRenderSettings IsNot Nothing Then
            settings.WireframeRenderSettings = WireframeRenderSettingsDP.LoadFromDataPackage(dataPackage.WireframeRenderSettings)
        End If

        If (dataPackage.PolylineRenderSettings IsNot Nothing) Then settings.PolylineRenderSettings = Global.Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettingsDP.LoadFromDataPackage(dataPackage.PolylineRenderSettings)
        If (dataPackage.AnnotatedPointDisplaySettings IsNot Nothing) Then settings.AnnotatedPointDisplaySettings = Global.Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettingsDp.LoadFromDataPackage(dataPackage.AnnotatedPointDisplaySettings)
        Return settings
    End Function

    ''' <summary>
    ''' Returns a one-element array holding the fully qualified name string of the live settings
    ''' type that this package mirrors.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {"Aegis.RingViewItemDisplaySettings"}
    End Function

End Class

Partial Public Class LongSectionViewDisplaySettingsDP
    ''' <summary>
    ''' Filled from the live object by the constructor that takes p, and turned back into a live
    ''' object by LoadFromDataPackage.
    ''' </summary>
    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettingsDP
    Public Property BurdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettingsDP
    ''' <summary>
    ''' See <see cref="SettingsEnumerations.GridType"></see>.
    ''' </summary>
    Public Property GridOverlayToDisplay As Integer

    ''' <summary>
    ''' Declaring New(p) removes the implicit parameterless constructor, so this empty one is what
    ''' still allows New LongSectionViewDisplaySettingsDP() with no arguments.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads p's members directly, so p must not be Nothing.
    ''' </summary>
    Public Sub New(p As LongSectionViewDisplaySettings)
        RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.GetDataPackage(p.RingMarkerLineSettings)
        BurdenCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.GetDataPackage(p.BurdenCircleOverlayDisplaySettings)
        GridOverlayToDisplay = p.GridOverlayToDisplay
    End Sub

    ''' <summary>
    ''' Only wraps the constructor, so unlike LoadFromDataPackage it has no Nothing check on its
    ''' input.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal p As LongSectionViewDisplaySettings) As LongSectionViewDisplaySettingsDP
        Return New LongSectionViewDisplaySettingsDP(p)
    End Function

    ''' <summary>
    ''' Always builds a fresh LongSectionViewDisplaySettings; unlike the ring view item loader, it
    ''' cannot fill an existing instance.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As LongSectionViewDisplaySettingsDP) As LongSectionViewDisplaySettings
        If dataPackage Is Nothing Then Return Nothing
        Return New LongSectionViewDisplaySettings With
            {
                .RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.LoadFromDataPackage(dataPackage.RingMarkerLineSettings),
                .BurdenCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.BurdenCircleOverlayDisplaySettings),
                .GridOverlayToDisplay = dataPackage.GridOverlayToDisplay
            }
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {"Aegis.LongSectionViewDisplaySettings"}
    End Function

End Class

''' <summary>
''' Flat package of three values, with no nested packages to delegate to.
''' </summary>
Public Class RingViewPrimingPointDisplaySettingsDP
    ''' <summary>
    ''' Uses the enumeration type nested in the live RingViewPrimingPointDisplaySettings class, so
    ''' values cross over without conversion.
    ''' </summary>
    Public Property ColorSetting As RingViewPrimingPointDisplaySettings.ColorSettingEnum
    ''' <summary>
    ''' Color is a structure, so this property holds its own copy of the value rather than a
    ''' reference to the settings object's color.
    ''' </summary>
    Public Property DefaultColor As Color
    ''' <summary>
    ''' Copied without validation; a zero or negative scale passes through unchanged.
    ''' </summary>
    Public Property PrimerScale As Double

    ''' <summary>
    ''' p must not be Nothing, since all three of its properties are read directly.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal p As RingViewPrimingPointDisplaySettings) As RingViewPrimingPointDisplaySettingsDP
        Return New RingViewPrimingPointDisplaySettingsDP With
            {
                .ColorSetting = p.ColorSetting,
                .DefaultColor = p.DefaultColor,
                .PrimerScale = p.PrimerScale
            }
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing package. The ring view item loader passes that result straight
    ''' through, so the existing priming-point settings end up Nothing.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As RingViewPrimingPointDisplaySettingsDP) As RingViewPrimingPointDisplaySettings
        If dataPackage Is Nothing Then Return Nothing
        Return New RingViewPrimingPointDisplaySettings With
            {
                .ColorSetting = dataPackage.ColorSetting,
                .DefaultColor = dataPackage.DefaultColor,
                .PrimerScale = dataPackage.PrimerScale
            }
    End Function

    ''' <summary>
    ''' One-element array with the fully qualified name string of the live priming-point settings
    ''' type.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {"Aegis.RingViewPrimingPointDisplaySettings"}
    End Function

End Class

End Namespace
