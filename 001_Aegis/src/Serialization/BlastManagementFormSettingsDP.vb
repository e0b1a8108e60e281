' Converts blast management form settings to and from data-package classes that have parameterless
' constructors and public properties, in the shape the imported XML serialization works with. The
' form package holds a plan view package and a ring view package, and each of those holds the
' packages of its display settings. GetDataPackage walks down this tree building packages, and
' LoadFromDataPackage walks down it building live settings objects. Each class pairs a package
' with exactly one settings type, and GetAcceptableTypeNames reports that type's name.
Imports System.Xml.Serialization

Namespace Serialization
Partial Public Class BlastManagementRingViewSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As BlastManagementRingViewSettings)
            ' When p is Nothing, all four properties stay Nothing, so GetDataPackage never returns
            ' Nothing here. Loading that empty package later gives a settings object, not Nothing.
            If p Is Nothing Then Return
            ' Each child is packaged by the package class of its own type, so any Nothing handling
            ' for a missing child happens in that class.
            ChargeDisplaySettings = ChargePolylineDisplaySettingsDP.GetDataPackage(p.ChargeDisplaySettings)
            ScaleSettings = ScaleOverlaySettingsDP.GetDataPackage(p.ScaleSettings)
            GridDisplaySettings = GridDisplaySettingsDP.GetDataPackage(p.GridDisplaySettings)
            HoleTextSettings = RingHoleNameDisplaySettingsDP.GetDataPackage(p.HoleTextSettings)
        End Sub
  ' Properties
  Public Property ChargeDisplaySettings As ChargePolylineDisplaySettingsDP
  Public Property ScaleSettings As ScaleOverlaySettingsDP
  Public Property GridDisplaySettings As GridDisplaySettingsDP
  Public Property HoleTextSettings As RingHoleNameDisplaySettingsDP
  ' Methods
  Public Shared Function GetDataPackage(item As BlastManagementRingViewSettings) As BlastManagementRingViewSettingsDP
    ' The constructor does all the copying. This wrapper gives the class the same shared entry
    ' point as its children, which the parent constructors call.
    Dim dp As BlastManagementRingViewSettingsDP = Nothing
    dp = New BlastManagementRingViewSettingsDP(item)
    Return dp
  End Function
  Public Shared Function LoadFromDataPackage(dp As BlastManagementRingViewSettingsDP) As BlastManagementRingViewSettings
    Dim item As BlastManagementRingViewSettings = Nothing
    ' Only a present package builds settings, so a Nothing ring view in a stored form stays
    ' Nothing after loading.
    If dp IsNot Nothing Then
      ' The child loads must use the same property pairs as the constructor, or a value saved
      ' under one property would be lost on load.
      item = New BlastManagementRingViewSettings With {
        .ChargeDisplaySettings = ChargePolylineDisplaySettingsDP.LoadFromDataPackage(dp.ChargeDisplaySettings),
        .ScaleSettings = ScaleOverlaySettingsDP.LoadFromDataPackage(dp.ScaleSettings),
        .GridDisplaySettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.GridDisplaySettings),
        .HoleTextSettings = RingHoleNameDisplaySettingsDP.LoadFromDataPackage(dp.HoleTextSettings)
      }
    End If
    Return item
  End Function
  Public Shared Function GetAcceptableTypeNames() As String()
    ' Type.ToString gives the namespace-qualified type name without the assembly, so moving or
    ' renaming the settings class changes this value.
    Return New String() {GetType(BlastManagementRingViewSettings).ToString()}
  End Function
End Class
Partial Public Class BlastManagementPlanViewSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As BlastManagementPlanViewSettings)
            If p Is Nothing Then Return
            ' Several package names differ from the settings names, for example Compass against
            ' CompassSettings and HoleDrawing against MultiBlastHoleDrawingSettings. By default,
            ' the XML serializer writes element names from these package property names, so
            ' renaming one changes the stored form.
            Compass = CompassOverlaySettingsDP.GetDataPackage(p.CompassSettings)
            Grid = GridDisplaySettingsDP.GetDataPackage(p.GridDisplaySettings)
            ' The GetDataPackage of this child reads its argument's members without a Nothing
            ' check, so p.MultiBlastHoleDrawingSettings must be set before packaging.
            HoleDrawing = RingsetHolesColoredByMultiBlastDrawingSettingsDP.GetDataPackage(p.MultiBlastHoleDrawingSettings)
            HolesLabelsStyle = RingsetHoleAndBlastLabelsDisplaySettingsDP.GetDataPackage(p.HolesLabelsStyle)
            RingLabelSettings = RingNameDisplaySettingsDP.GetDataPackage(p.RingLabelSettings)
            RingMarkerDisplaySettings = RingMarkersDisplaySettingsDP.GetDataPackage(p.RingMarkerDisplaySettings)
            RingMarkerPositionSettings = RingMarkerScreenElementSettingsDP.GetDataPackage(p.RingMarkerPositionSettings)
            ScaleSettings = ScaleOverlaySettingsDP.GetDataPackage(p.ScaleSettings)
            HolePositionSettings = HolesPositioningSettingsDP.GetDataPackage(p.HolePositionSettings)
        End Sub
  ' Properties
  Public Property Compass As CompassOverlaySettingsDP
  Public Property Grid As GridDisplaySettingsDP
  Public Property HoleDrawing As RingsetHolesColoredByMultiBlastDrawingSettingsDP
  Public Property HolesLabelsStyle As RingsetHoleAndBlastLabelsDisplaySettingsDP
  Public Property RingLabelSettings As RingNameDisplaySettingsDP
  Public Property RingMarkerDisplaySettings As RingMarkersDisplaySettingsDP
  Public Property RingMarkerPositionSettings As RingMarkerScreenElementSettingsDP
  Public Property ScaleSettings As ScaleOverlaySettingsDP
  Public Property HolePositionSettings As HolesPositioningSettingsDP
  ' Methods
  Public Shared Function GetDataPackage(item As BlastManagementPlanViewSettings) As BlastManagementPlanViewSettingsDP
    Dim dp As BlastManagementPlanViewSettingsDP = Nothing
    dp = New BlastManagementPlanViewSettingsDP(item)
    Return dp
  End Function
  Public Shared Function LoadFromDataPackage(dp As BlastManagementPlanViewSettingsDP) As BlastManagementPlanViewSettings
    Dim item As BlastManagementPlanViewSettings = Nothing
    If dp IsNot Nothing Then
      ' If HoleDrawing is Nothing, MultiBlastHoleDrawingSettings loads as Nothing, because that
      ' class's LoadFromDataPackage returns Nothing for Nothing. The other children follow the
      ' rules of their own classes.
      item = New BlastManagementPlanViewSettings With {
        .CompassSettings = CompassOverlaySettingsDP.LoadFromDataPackage(dp.Compass),
        .GridDisplaySettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.Grid),
        .MultiBlastHoleDrawingSettings = RingsetHolesColoredByMultiBlastDrawingSettingsDP.LoadFromDataPackage(dp.HoleDrawing),
        .HolesLabelsStyle = RingsetHoleAndBlastLabelsDisplaySettingsDP.LoadFromDataPackage(dp.HolesLabelsStyle),
        .RingLabelSettings = RingNameDisplaySettingsDP.LoadFromDataPackage(dp.RingLabelSettings),
        .RingMarkerDisplaySettings = RingMarkersDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerDisplaySettings),
        .RingMarkerPositionSettings = RingMarkerScreenElementSettingsDP.LoadFromDataPackage(dp.RingMarkerPositionSettings),
        .ScaleSettings = ScaleOverlaySettingsDP.LoadFromDataPackage(dp.ScaleSettings),
        .HolePositionSettings = HolesPositioningSettingsDP.LoadFromDataPackage(dp.HolePositionSettings)
      }
    End If
    Return item
  End Function
  Public Shared Function GetAcceptableTypeNames() As String()
    Return New String() {GetType(BlastManagementPlanViewSettings).ToString()}
  End Function
End Class
Partial Public Class BlastManagementFormSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As BlastManagementFormSettings)
            ' The form package is the root of the tree, so packaging it packages both views and
            ' everything below them in one call.
            If p Is Nothing Then Return
            ' The view-level GetDataPackage never returns Nothing, so both properties are always
            ' set, even when the form's view settings are Nothing.
            PlanViewSettings = BlastManagementPlanViewSettingsDP.GetDataPackage(p.PlanViewSettings)
            RingViewSettings = BlastManagementRingViewSettingsDP.GetDataPackage(p.RingViewSettings)
        End Sub
  ' Properties
  Public Property PlanViewSettings As BlastManagementPlanViewSettingsDP
  Public Property RingViewSettings As BlastManagementRingViewSettingsDP
  ' Methods
  Public Shared Function GetDataPackage(item As BlastManagementFormSettings) As BlastManagementFormSettingsDP
    Dim dp As BlastManagementFormSettingsDP = Nothing
    dp = New BlastManagementFormSettingsDP(item)
    Return dp
  End Function
  Public Shared Function LoadFromDataPackage(dp As BlastManagementFormSettingsDP) As BlastManagementFormSettings
    Dim item As BlastManagementFormSettings = Nothing
    ' Loading goes through the same two view classes, so a form saved from a form with Nothing
    ' views comes back with view objects whose children came from empty packages.
    If dp IsNot Nothing Then
      item = New BlastManagementFormSettings With {
        .PlanViewSettings = BlastManagementPlanViewSettingsDP.LoadFromDataPackage(dp.PlanViewSettings),
        .RingViewSettings = BlastManagementRingViewSettingsDP.LoadFromDataPackage(dp.RingViewSettings)
      }
    End If
    Return item
  End Function
  Public Shared Function GetAcceptableTypeNames() As String()
    Return New String() {GetType(BlastManagementFormSettings).ToString()}
  End Function
End Class
''' <summary>
''' Packages the drawing settings for ring set holes coloured by multi blast. It has two polygon
''' styles, one line style and a flag, and uses the UUBase package classes for the styles.
''' </summary>
Public Class RingsetHolesColoredByMultiBlastDrawingSettingsDP
  ' Constructors
  Public Sub New()
    ' Calls the base constructor explicitly and sets no properties, so a freshly deserialized
    ' package starts with Nothing styles and False for ShowDisabledHoles.
    MyBase.New()
  End Sub
  ' Properties
  Public Property AvailableHoleStyle As UUBase.Serialization.PolygonStyleDP
  Public Property BlastHoleStyle As UUBase.Serialization.LineStyle2DP
  Public Property ShowDisabledHoles As Boolean
  Public Property UnavailableHoleStyle As UUBase.Serialization.PolygonStyleDP
  ' Methods
  Public Shared Function GetDataPackage(item As RingsetHolesColoredByMultiBlastDrawingSettings) As RingsetHolesColoredByMultiBlastDrawingSettingsDP
    ' Unlike the view packages, this reads item's members directly, so item must not be Nothing.
    Dim dp As New RingsetHolesColoredByMultiBlastDrawingSettingsDP With {
      .AvailableHoleStyle = UUBase.Serialization.PolygonStyleDP.GetDataPackage(item.AvailableHoleStyle),
      .BlastHoleStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(item.BlastHoleStyle),
      .ShowDisabledHoles = item.ShowDisabledHoles,
      .UnavailableHoleStyle = UUBase.Serialization.PolygonStyleDP.GetDataPackage(item.UnavailableHoleStyle)
    }
    Return dp
  End Function
  Public Shared Function LoadFromDataPackage(dp As RingsetHolesColoredByMultiBlastDrawingSettingsDP) As RingsetHolesColoredByMultiBlastDrawingSettings
    Dim item As RingsetHolesColoredByMultiBlastDrawingSettings = Nothing
    If dp IsNot Nothing Then
      item = New RingsetHolesColoredByMultiBlastDrawingSettings With {
        .AvailableHoleStyle = UUBase.Serialization.PolygonStyleDP.LoadFromDataPackage(dp.AvailableHoleStyle),
        .BlastHoleStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.BlastHoleStyle),
        .UnavailableHoleStyle = UUBase.Serialization.PolygonStyleDP.LoadFromDataPackage(dp.UnavailableHoleStyle),
        .ShowDisabledHoles = dp.ShowDisabledHoles
      }
    End If
    Return item
  End Function
  Public Shared Function GetAcceptableTypeNames() As String()
    ' Like the other classes, this returns a one-element array holding the full name of the single
    ' settings type this package maps to.
    Return New String() {GetType(RingsetHolesColoredByMultiBlastDrawingSettings).ToString()}
  End Function
End Class
End Namespace
