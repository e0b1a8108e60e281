' Converts overlay display settings to and from data-package classes that hold only plain values,
' so the settings can be serialized. Each package class can be built from its settings object,
' either directly or through the shared GetDataPackage, and is turned back into settings with the
' shared LoadFromDataPackage. Nested parts are handled by their own package classes: the points
' overlay delegates to PointOverlayDisplaySettingsDP, the circle overlay to CircleSettingsDP, and
' every line style to LineStyle2DP. Null handling differs by direction: packaging Nothing gives an
' empty package whose properties keep their defaults, while loading Nothing returns Nothing.
Imports System.ServiceModel
Imports Aegis.Serialization


Namespace Serialization

    Partial Public Class OverlayPointsDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As OverlayPointsDisplaySettings)
            ' Returning early leaves both points as Nothing. Loading that empty package therefore
            ' gives an OverlayPointsDisplaySettings whose two points are both Nothing, not Nothing
            ' itself.
            If p Is Nothing Then Return
            ' Each point is packaged by its own class. A Nothing point here becomes an empty point
            ' package, with Visible False, length 0 and style Nothing, rather than Nothing.
            CollarCentroid = PointOverlayDisplaySettingsDP.GetDataPackage(p.CollarCentroid)
            ProjectedCollarCentroid = PointOverlayDisplaySettingsDP.GetDataPackage(p.ProjectedCollarCentroid)
        End Sub

        Public Property CollarCentroid As PointOverlayDisplaySettingsDP

        Public Property ProjectedCollarCentroid As PointOverlayDisplaySettingsDP

        ''' <summary>
        ''' Same as calling the constructor, so Nothing in gives an empty package, not Nothing.
        ''' </summary>
        Public Shared Function GetDataPackage(settings As OverlayPointsDisplaySettings) As OverlayPointsDisplaySettingsDP

            Return New OverlayPointsDisplaySettingsDP(settings)

        End Function

        ''' <summary>
        ''' Loading is Nothing-in, Nothing-out, which is the opposite of packaging.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As OverlayPointsDisplaySettingsDP) As OverlayPointsDisplaySettings
            If dataPackage Is Nothing Then Return Nothing

            ' The settings constructor is called positionally with the collar centroid first and
            ' the projected collar centroid second. Swapping these arguments would silently
            ' exchange the two points after a round trip.
            Return New OverlayPointsDisplaySettings(PointOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.CollarCentroid),
                                                    PointOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.ProjectedCollarCentroid))
        End Function

        ''' <summary>
        ''' Returns a one-element array holding the assembly-qualified name of this package type.
        ''' That string carries the assembly identity as well as the namespace and type name.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()

            Return New String() {GetType(OverlayPointsDisplaySettingsDP).AssemblyQualifiedName}

        End Function

    End Class

    Partial Public Class PointOverlayDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As PointOverlayDisplaySettings)
            If p Is Nothing Then Return
            Visible = p.Visible
            CrossLineLength = p.CrossLineLength
            ' Visible and CrossLineLength are plain values copied as they are, while the line
            ' style needs its own package class.
            CrossLineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.CrossLineStyle)
        End Sub

        Public Property CrossLineLength As Double

        Public Property CrossLineStyle As UUBase.Serialization.LineStyle2DP

        Public Property Visible As Boolean

        Public Shared Function GetDataPackage(settings As PointOverlayDisplaySettings) As PointOverlayDisplaySettingsDP

            Return New PointOverlayDisplaySettingsDP(settings)

        End Function

        ''' <summary>
        ''' Nothing-in, Nothing-out, as for the other package classes.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As PointOverlayDisplaySettingsDP) As PointOverlayDisplaySettings
            If dataPackage Is Nothing Then Return Nothing

            ' The object initializer runs after the parameterless constructor, so any settings
            ' member not listed here keeps that constructor's default.
            Return New PointOverlayDisplaySettings() With {
                .Visible = dataPackage.Visible,
                .CrossLineLength = dataPackage.CrossLineLength,
                .CrossLineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.CrossLineStyle)}
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()

            Return New String() {GetType(PointOverlayDisplaySettingsDP).AssemblyQualifiedName}

        End Function

    End Class

    Partial Public Class CircleOverlayDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As CircleOverlayDisplaySettings)
            If p Is Nothing Then Return
            DrawCirclesForAllElements = p.DrawCirclesForAllElements
            ShowSpacingCircle = p.ShowSpacingCircle
            ShowSelectedHighlight = p.ShowSelectedHighlight
            ' Color is a structure and is stored in the package as it is, without conversion.
            HighlightColor = p.HighlightColor
            DefaultCircleStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.DefaultCircleStyle)
            ' A new list is built on each call, so the package holds CircleSettingsDP objects
            ' rather than the source CircleSettings. Entries follow the enumeration order of
            ' p.Circles, so the first circle stays first after a round trip.
            Circles = New List(Of CircleSettingsDP)
            For Each c In p.Circles
                ' Each circle goes through CircleSettingsDP, so a Nothing entry becomes an empty
                ' circle package.
                Circles.Add(CircleSettingsDP.GetDataPackage(c))
            Next
        End Sub

        Public Property DrawCirclesForAllElements As Boolean

        Public Property ShowSpacingCircle As Boolean

        Public Property ShowSelectedHighlight As Boolean

        Public Property HighlightColor As System.Drawing.Color

        Public Property DefaultCircleStyle As UUBase.Serialization.LineStyle2DP

        Public Property Circles As List(Of CircleSettingsDP)

        Public Shared Function GetDataPackage(settings As CircleOverlayDisplaySettings) As CircleOverlayDisplaySettingsDP

            Return New CircleOverlayDisplaySettingsDP(settings)

        End Function

        ''' <summary>
        ''' Returns Nothing for a Nothing package; otherwise every field is copied back and the
        ''' style and circles are rebuilt.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As CircleOverlayDisplaySettingsDP) As CircleOverlayDisplaySettings
            If dataPackage Is Nothing Then Return Nothing

            Dim r = New CircleOverlayDisplaySettings

            r.DrawCirclesForAllElements = dataPackage.DrawCirclesForAllElements
            r.ShowSpacingCircle = dataPackage.ShowSpacingCircle
            r.ShowSelectedHighlight = dataPackage.ShowSelectedHighlight
            r.HighlightColor = dataPackage.HighlightColor
            r.DefaultCircleStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.DefaultCircleStyle)

            ' The loaded list has one entry per package entry, in the same order. An empty package
            ' list gives an empty list, not Nothing.
            Dim circleSetting = New List(Of CircleSettings)
            For Each c In dataPackage.Circles
                ' An entry that is Nothing loads as Nothing, because
                ' CircleSettingsDP.LoadFromDataPackage returns Nothing for Nothing.
                circleSetting.Add(CircleSettingsDP.LoadFromDataPackage(c))
            Next
            r.Circles = circleSetting

            Return r
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()

            Return New String() {GetType(CircleOverlayDisplaySettingsDP).AssemblyQualifiedName}

        End Function

    End Class

    Partial Public Class CircleSettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As CircleSettings)
            ' As in the other package classes, a Nothing source leaves Enabled False, Radius 0 and
            ' LineStyle Nothing.
            If p Is Nothing Then Return
            Enabled = p.Enabled
            Radius = p.Radius
            LineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.LineStyle)
        End Sub

        Public Property Enabled As Boolean

        Public Property Radius As Double

        Public Property LineStyle As UUBase.Serialization.LineStyle2DP

        Public Shared Function GetDataPackage(p As CircleSettings) As CircleSettingsDP

            Return New CircleSettingsDP(p)

        End Function

        ''' <summary>
        ''' Nothing-in, Nothing-out, so a Nothing entry in a circle list survives loading as
        ''' Nothing.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As CircleSettingsDP) As CircleSettings
            If dataPackage Is Nothing Then Return Nothing

            Return New CircleSettings() With {
                .Enabled = dataPackage.Enabled,
                .Radius = dataPackage.Radius,
                .LineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.LineStyle)
                }
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()

            Return New String() {GetType(CircleSettingsDP).AssemblyQualifiedName}

        End Function

    End Class


    Partial Public Class RingOutlineOverlayDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RingOutlineOverlayDisplaySettings)
            ' An empty package from Nothing has all offsets at 0, all flags False, enum fields at
            ' their zero value and OutlineStyle Nothing.
            If p Is Nothing Then Return
            CollarOffset = p.CollarOffset
            ToeOffset = p.ToeOffset
            LeftOffset = p.LeftOffset
            RightOffset = p.RightOffset
            ' The settings member is MeasureFrom but the package property is MeasuredFrom. The
            ' load mapping in LoadFromDataPackage pairs them the same way, so a rename must change
            ' both places.
            MeasuredFrom = p.MeasureFrom
            LeftRightOffsetMode = p.LeftRightOffsetMode
            Enabled = p.Enabled
            IncludeSlot = p.IncludeSlot
            OutlineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.OutlineStyle)
            ' Enum-typed members such as MeshTypeToTrace, IntersectionLocation and the two
            ' RingOutlineGenerator modes are stored as their enum values with no conversion.
            MeshTypeToTrace = p.MeshTypeToTrace
            ExtendToMesh = p.ExtendToMesh
            IntersectionLocation = p.IntersectionLocation
            LimitToStopeLimit = p.LimitToStopeLimit
        End Sub

        ''' <summary>
        ''' The four offsets are copied as plain Double values, and none of these methods checks
        ''' their range or sign.
        ''' </summary>
        Public Property CollarOffset As Double
        Public Property ToeOffset As Double
        Public Property LeftOffset As Double
        Public Property RightOffset As Double
        ''' <summary>
        ''' Neither the constructor nor LoadFromDataPackage reads or writes this property.
        ''' </summary>
        Public Property MeasureFromHoles As Boolean
        Public Property MeasuredFrom As RingOutlineGenerator.MeasureFrom
        Public Property LeftRightOffsetMode As RingOutlineGenerator.OffsetMode
        Public Property Enabled As Boolean
        Public Property IncludeSlot As Boolean
        Public Property OutlineStyle As UUBase.Serialization.LineStyle2DP
        Public Property MeshTypeToTrace As AegisMesh.MeshType
        Public Property ExtendToMesh As Boolean
        Public Property IntersectionLocation As RingOutlineGenerator.IntersectionPoint

        Public Property LimitToStopeLimit As Boolean

        Public Shared Function GetDataPackage(p As RingOutlineOverlayDisplaySettings) As RingOutlineOverlayDisplaySettingsDP

            Return New RingOutlineOverlayDisplaySettingsDP(p)

        End Function

        ''' <summary>
        ''' Nothing-in, Nothing-out. Otherwise every packaged field is copied back, and only the
        ''' outline style goes through its own package class.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As RingOutlineOverlayDisplaySettingsDP) As RingOutlineOverlayDisplaySettings
            If dataPackage Is Nothing Then Return Nothing
            ' This initializer mirrors the constructor field by field. A member added to one side
            ' must also be added here and in the constructor, or it will not survive a round trip.
            Return New RingOutlineOverlayDisplaySettings() With {
                .CollarOffset = dataPackage.CollarOffset,
                .ToeOffset = dataPackage.ToeOffset,
                .LeftOffset = dataPackage.LeftOffset,
                .RightOffset = dataPackage.RightOffset,
                .MeasureFrom = dataPackage.MeasuredFrom,
                .LeftRightOffsetMode = dataPackage.LeftRightOffsetMode,
                .Enabled = dataPackage.Enabled,
                .IncludeSlot = dataPackage.IncludeSlot,
                .OutlineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.OutlineStyle),
                .MeshTypeToTrace = dataPackage.MeshTypeToTrace,
                .ExtendToMesh = dataPackage.ExtendToMesh,
                .IntersectionLocation = dataPackage.IntersectionLocation,
                .LimitToStopeLimit = dataPackage.LimitToStopeLimit
                }

        End Function

        ''' <summary>
        ''' As in the other classes, the array holds only this package type's assembly-qualified
        ''' name.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()

            Return New String() {GetType(RingOutlineOverlayDisplaySettingsDP).AssemblyQualifiedName}

        End Function

    End Class

End Namespace
