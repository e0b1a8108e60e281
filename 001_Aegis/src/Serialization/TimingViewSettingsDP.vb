' Converts timing-view settings to and from a data package that holds one nested data package per
' settings part. Each part's own DP type does that part's conversion through its GetDataPackage
' and LoadFromDataPackage. Loading rebuilds every part and also sets the three layer-visibility
' flags from the compass, grid and scale packages. GetAcceptableTypeNames reports this package
' type's name.
Namespace Serialization

  Public Class TimingViewSettingsDP


    ''' <summary>
    ''' Each property holds the package of the matching TimingViewSettings part, though some names
    ''' differ, e.g. Compass maps to CompassSettings and Grid to GridDisplaySettings.
    ''' </summary>
    Public Property Compass As CompassOverlaySettingsDP

    Public Property Grid As GridDisplaySettingsDP

    Public Property HoleDrawing As RingsetHolesDisplaySettingsDP

    Public Property HolesLabelsStyle As RingsetHoleTimingLabelDisplayStyleDP

    Public Property RingLabelSettings As RingNameDisplaySettingsDP

    Public Property RingMarkerDisplaySettings As RingMarkersDisplaySettingsDP

    Public Property RingMarkerPositionSettings As RingMarkerScreenElementSettingsDP

    Public Property ScaleSettings As ScaleOverlaySettingsDP

    ''' <summary>
    ''' The hole position settings.
    ''' </summary>
    Public Property HolePositionSettings As HolesPositioningSettingsDP


    ''' <summary>
    ''' Returns a data package that contains all the data of this item.
    ''' </summary>
    ''' <param name="item"></param>
    ''' <returns></returns>
    Public Shared Function GetDataPackage(item As TimingViewSettings) As TimingViewSettingsDP
      ' ShowCompassLayer, ShowGridLayer and ShowScaleLayer are not read here; on load they come
      ' from the Show and ShowGrid values inside the compass, grid and scale packages.
      Return New TimingViewSettingsDP With {
        .Compass = CompassOverlaySettingsDP.GetDataPackage(item.CompassSettings),
        .Grid = GridDisplaySettingsDP.GetDataPackage(item.GridDisplaySettings),
        .HoleDrawing = RingsetHolesDisplaySettingsDP.GetDataPackage(item.HoleDrawingSettings),
        .HolesLabelsStyle = RingsetHoleTimingLabelDisplayStyleDP.GetDataPackage(item.HolesLabelsStyle),
        .RingLabelSettings = RingNameDisplaySettingsDP.GetDataPackage(item.RingLabelSettings),
        .RingMarkerDisplaySettings = RingMarkersDisplaySettingsDP.GetDataPackage(item.RingMarkerDisplaySettings),
        .RingMarkerPositionSettings = RingMarkerScreenElementSettingsDP.GetDataPackage(item.RingMarkerPositionSettings),
        .ScaleSettings = ScaleOverlaySettingsDP.GetDataPackage(item.ScaleSettings),
        .HolePositionSettings = HolesPositioningSettingsDP.GetDataPackage(item.HolePositionSettings)
      }
    End Function


    ''' <summary>
    ''' Given a data package this function will reconstruct the original object.
    ''' </summary>
    ''' <param name="dp">The data package to use</param>
    ''' <returns>The reconstructed object</returns>
    Public Shared Function LoadFromDataPackage(dp As TimingViewSettingsDP) As TimingViewSettings
      ' A missing package yields no settings object rather than one built from defaults.
      If dp Is Nothing Then Return Nothing

      ' The last three assignments read members of dp.Compass, dp.Grid and dp.ScaleSettings
      ' directly, so those packages must be non-null or a NullReferenceException is raised.
      Dim viewSet As New TimingViewSettings() With {
         .HolePositionSettings = HolesPositioningSettingsDP.LoadFromDataPackage(dp.HolePositionSettings),
        .CompassSettings = CompassOverlaySettingsDP.LoadFromDataPackage(dp.Compass),
        .GridDisplaySettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.Grid),
        .HoleDrawingSettings = RingsetHolesDisplaySettingsDP.LoadFromDataPackage(dp.HoleDrawing),
        .HolesLabelsStyle = RingsetHoleTimingLabelDisplayStyleDP.LoadFromDataPackage(dp.HolesLabelsStyle),
        .RingLabelSettings = RingNameDisplaySettingsDP.LoadFromDataPackage(dp.RingLabelSettings),
        .RingMarkerDisplaySettings = RingMarkersDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerDisplaySettings),
        .RingMarkerPositionSettings = RingMarkerScreenElementSettingsDP.LoadFromDataPackage(dp.RingMarkerPositionSettings),
        .ScaleSettings = ScaleOverlaySettingsDP.LoadFromDataPackage(dp.ScaleSettings),
        .ShowCompassLayer = dp.Compass.Show,
        .ShowGridLayer = dp.Grid.ShowGrid,
        .ShowScaleLayer = dp.ScaleSettings.Show
     }

      Return viewSet
    End Function

    ''' <summary>
    ''' Returns a one-element array holding the fully qualified name of this package class.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
      Return {GetType(TimingViewSettingsDP).ToString()}
    End Function


  End Class



End Namespace
