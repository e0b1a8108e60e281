' Converts a ReflectionController into a flat package of values that can be archived, and turns
' such a package back into a controller. GetDataPackage reads the pattern dimensions from the
' controller's PatternController. It converts the selected explosive, the selected rock and every
' point marker through their own package types, and copies the scalar settings.
' LoadFromDataPackage reverses the nested conversions first, then builds a new controller through
' its constructor, then restores the inherited creator and date metadata. Both methods return
' Nothing when given Nothing.
Imports UUBase.Serialization
Imports UUBase.Common.Core
Imports LoaderUtility
Namespace Serialization
    ''' <summary>
    ''' Holds only plain values and nested packages; Creator, CreatedDate and RemovedDate, set in
    ''' both methods, come from AbstractMetaDataDP rather than being declared here.
    ''' </summary>
    Public Class ReflectionCalculatorDP : Inherits AbstractMetaDataDP
        Public Property HoleDiameter As Double
        Public Property Spacing As Double
        Public Property Burden As Double
        Public Property Explosive As ExplosiveDP
        Public Property Rock As RockDP
        Public Property UseCustomSTS As Boolean
        ''' <summary>
        ''' GetDataPackage copies this value whether or not UseCustomSTS is set, so the flag and the
        ''' value always travel together.
        ''' </summary>
        Public Property CustomSTS As Double
        Public Property IsWeightScaled As Boolean
        Public Property SelectedRockTypeIndex As Integer
        Public Property AttenuationSlope As Double
        Public Property RockStrengthRangeSelectedValue As Double
        Public Property CustomStressAtBoreholeWall As Double
        Public Property UseCustomStressAtBoreholeWall As Boolean
        ''' <summary>
        ''' Both marker lists hold converted PointMarkerDP entries in the same order as the
        ''' controller's lists, so position in the list is preserved across a round trip.
        ''' </summary>
        Public Property Markers As List(Of PointMarkerDP)
        Public Property OriginalReflectionPointList As List(Of PointMarkerDP)
        Public Property IncludeImpedenceMismatch As Boolean
        Public Property Comments As String
        Public Property Name As String
        ''' <summary>
        ''' Use (recommended) if you need to archive the object.
        ''' </summary>
        ''' <param name="rc"></param>
        ''' <returns></returns>
        Public Shared Function GetDataPackage(ByVal rc As ReflectionController) As ReflectionCalculatorDP
            Dim rcdp As ReflectionCalculatorDP
            If (rc IsNot Nothing) Then

                rcdp = New ReflectionCalculatorDP

                ' The audit metadata is copied onto the package directly, since it lives on the
                ' base type rather than in the pattern or material data.
                rcdp.Creator = rc.Creator
                rcdp.CreatedDate = rc.CreatedDate
                rcdp.RemovedDate = rc.RemovedDate
                Dim selectedExplosive As Explosive = rc.SelectedExplosive
                Dim selectedRock As Rock = rc.SelectedRock
                ' The pattern dimensions are read from the nested PatternController, not from the
                ' controller itself; on load they return as the first three constructor arguments.
                rcdp.HoleDiameter = rc.PatternController.HoleDiameter
                rcdp.Spacing = rc.PatternController.Spacing
                rcdp.Burden = rc.PatternController.Burden

                rcdp.Explosive = ExplosiveDP.GetDataPackage(selectedExplosive)
                rcdp.Rock = RockDP.GetDataPackage(selectedRock)

                rcdp.UseCustomSTS = rc.UseCustomStaticTensileStrength
                rcdp.CustomSTS = rc.CustomStaticTensileStrength
                rcdp.IsWeightScaled = rc.IsWeightScaled

                rcdp.SelectedRockTypeIndex = rc.SelectedRockTypeIndex
                rcdp.AttenuationSlope = rc.AttenuationSlope

                rcdp.RockStrengthRangeSelectedValue = rc.RockStrengthRangeSelectedValue
                ' A new list is built here rather than reusing the controller's list, so later
                ' additions to or removals from the controller's list do not change this package's
                ' list.
                rcdp.Markers = New List(Of PointMarkerDP)
                For Each item As PointMarker In rc.PointMarkers
                    Dim marker As PointMarker = item
                    rcdp.Markers.Add(PointMarkerDP.GetDataPackage(marker))
                Next

                ' Converted in a separate loop into its own list, so current markers and original
                ' reflection points stay distinct after reloading.
                rcdp.OriginalReflectionPointList = New List(Of PointMarkerDP)
                For Each item As PointMarker In rc.OriginalReflectionPointList
                    Dim marker As PointMarker = item
                    rcdp.OriginalReflectionPointList.Add(PointMarkerDP.GetDataPackage(marker))
                Next

                rcdp.Comments = rc.Comments
                rcdp.Name = rc.Name
                Return rcdp
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Use (recommended) if you need to load an archived object.
        ''' </summary>
        ''' <param name="so"></param>
        ''' <returns></returns>
        Public Shared Function LoadFromDataPackage(ByVal so As ReflectionCalculatorDP) As ReflectionController
            If (so IsNot Nothing) Then
                ' Rock and explosive are rebuilt from their packages before the constructor call,
                ' because the constructor takes the domain objects, not the packages.
                Dim loadedRock As Rock = RockDP.LoadFromDataPackage(so.Rock)
                Dim loadedExplosive As Explosive = ExplosiveDP.LoadFromDataPackage(so.Explosive)
                Dim markers As New List(Of PointMarker)
                For Each item As PointMarkerDP In so.Markers
                    Dim markerDP As PointMarkerDP = item
                    markers.Add(PointMarkerDP.LoadFromDataPackage(markerDP))
                Next
                Dim og As New List(Of PointMarker)
                For Each item As PointMarkerDP In so.OriginalReflectionPointList
                    Dim markerDP As PointMarkerDP = item
                    og.Add(PointMarkerDP.LoadFromDataPackage(markerDP))
                Next
                ' Arguments are positional and must match the constructor's parameter order, which
                ' is not the property order; for example, SelectedRockTypeIndex goes last. The
                ' With initializer runs after the constructor, so it overwrites any creator or
                ' date values the constructor sets.
                Return New ReflectionController(so.HoleDiameter,
                                                so.Spacing,
                                                so.Burden,
                                                loadedExplosive,
                                                loadedRock,
                                                so.UseCustomSTS,
                                                so.CustomSTS,
                                                so.IsWeightScaled,
                                                so.AttenuationSlope,
                                                so.RockStrengthRangeSelectedValue,
                                                so.CustomStressAtBoreholeWall,
                                                so.UseCustomStressAtBoreholeWall,
                                                so.Comments,
                                                markers,
                                                og,
                                                so.Name,
                                                so.SelectedRockTypeIndex) With {
                    .Creator = so.Creator,
                    .CreatedDate = so.CreatedDate,
                    .RemovedDate = so.RemovedDate
                }
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Return the list of all the acceptable type names for this security object.  Used by Sanitation process.
        ''' </summary>
        ''' <returns></returns>
        Public Shared Function GetAcceptableTypeNames() As String()
            ' The string is a literal, not tied to the class name by the compiler, so renaming the
            ' class leaves this value unchanged.
            Return {"ReflectionCalculatorDP"}
        End Function
    End Class
End Namespace
