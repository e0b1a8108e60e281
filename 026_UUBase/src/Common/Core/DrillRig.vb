Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Classes
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>A bit diameter a drill rig drills (mm) and the time it takes per metre.</summary>
    <Serializable>
    Public Class DrillRigHoleDiameter
        Implements INotifyPropertyChanged

        ''' <summary>The property names the grids bind their columns to.</summary>
        Public NotInheritable Class ColtNames
            ''' <summary>
            ''' The private constructor stops this holder of constants from being instantiated.
            ''' </summary>
            Private Sub New()
            End Sub
            ''' <summary>
            ''' "HoleDiameter" equals the property's name, so the event raised by its setter names
            ''' the same property the grid column binds to.
            ''' </summary>
            Public Const Diameter As String = "HoleDiameter"
            ''' <summary>
            ''' Equals the TimePerLength property's name, for the same reason.
            ''' </summary>
            Public Const TimePerLength As String = "TimePerLength"
        End Class

        ''' <summary>
        ''' Raised on every assignment to HoleDiameter or TimePerLength, with the name taken from
        ''' ColtNames.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Private _holeDiameter As Double
        Private _timePerLength As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' DrillRig.ReadFields calls this with the ID, diameter and time per length read in that
        ''' order. The fields are set directly, so no event is raised.
        ''' </summary>
        Public Sub New(id As Integer, holeDiameter As Double, timePerLength As Double)
            DrillRigHoleDiameterID = id
            _holeDiameter = holeDiameter
            _timePerLength = timePerLength
        End Sub

        Public Property DrillRigHoleDiameterID As Integer
        ''' <summary>
        ''' A new Guid for each instance. DrillRig.WriteFields does not write it, so every diameter
        ''' read back from a stream gets a fresh one.
        ''' </summary>
        Public Property GUID As Guid = Guid.NewGuid()

        ''' <summary>The bit diameter (mm).</summary>
        Public Property HoleDiameter As Double
            Get
                Return _holeDiameter
            End Get
            Set(value As Double)
                _holeDiameter = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ColtNames.Diameter))
            End Set
        End Property

        ''' <summary>Drilling time per metre of hole (minutes).</summary>
        Public Property TimePerLength As Double
            Get
                Return _timePerLength
            End Get
            Set(value As Double)
                _timePerLength = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ColtNames.TimePerLength))
            End Set
        End Property

    End Class

    ''' <summary>A fixed pivot of a drill rig: its place in the rig's plane (across, up; m) and how many
    ''' holes may be drilled from it.</summary>
    <Serializable>
    Public Class Pivot

        Public Sub New()
            ' Starts at the origin of the rig's plane, so a default pivot never has a Nothing
            ' point; MaximumHoleCount stays 0.
            LocalPoint = New Point2(0, 0)
        End Sub

        Public Sub New(localPoint As Point2, maximumHoleCount As Integer)
            Me.LocalPoint = localPoint
            Me.MaximumHoleCount = maximumHoleCount
        End Sub

        Public Property LocalPoint As Point2
        Public Property MaximumHoleCount As Integer

        Public Function Clone() As Pivot
            ' The clone gets its own Point2 built from the coordinates instead of sharing the
            ' original's instance.
            Return New Pivot(New Point2(LocalPoint.x, LocalPoint.y), MaximumHoleCount)
        End Function

    End Class

    ''' <summary>
    ''' A drill rig of the database: its size and offsets in the drive, its mast and rods, the angles
    ''' it can drill at, the bit diameters it carries, its fixed pivots and the conventions it writes
    ''' angles in. Lengths in metres, angles in radians.
    ''' </summary>
    <Serializable>
    Public Class DrillRig
        Inherits CoreEntity

        Private _name As String = String.Empty
        Private _manufacturer As String = String.Empty
        Private _comments As String = String.Empty
        ''' <summary>
        ''' Outer size in metres; RetrieveDrillRigBoundary draws with Width and Height.
        ''' </summary>
        Private _height, _width, _length As Double
        Private _leftWallOffset, _rightWallOffset, _pivotPointHeight, _pivotPlaneDistance As Double
        Private _mastLength, _mastWidth, _mastPivotOffset, _mastRockDrillLength As Double
        Private _rodLength As Double
        ''' <summary>
        ''' Number of rods the carousel holds; MaximumHoleLength multiplies it by the rod length.
        ''' </summary>
        Private _rodCarouselCapacity As Integer
        Private _leftRotationAngleLimit, _rightRotationAngleLimit, _dumpForwardLimit, _dumpBackLimit As Double
        Private _ignoreRotationLimit, _useFixedPivots As Boolean
        ''' <summary>
        ''' Held and written as a plain Int32 code.
        ''' </summary>
        Private _iredesTransformation As Integer
        ''' <summary>
        ''' Unlike the diameter list, this one can become Nothing through its setter. WriteFields
        ''' writes Nothing as an empty list.
        ''' </summary>
        Private _fixedPivots As New List(Of Pivot)
        Private _availableHoleDiameters As New List(Of DrillRigHoleDiameter)
        ''' <summary>
        ''' Both conventions start as a default AngularConverter and may be set to Nothing.
        ''' WriteFields and ReadFields mark each one's presence with a Boolean.
        ''' </summary>
        Private _rotationAngularConvention As New AngularConverter()
        Private _dumpAngularConvention As New AngularConverter()

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Only the name, rod settings and pivot height are given. Every other size, offset and
        ''' limit stays 0, and the conventions keep their defaults. IsDirty is cleared last, so the
        ''' rig starts unmodified.
        ''' </summary>
        Public Sub New(id As String, name As String, rodLength As Double, rodCarouselCapacity As Integer, pivotPointHeight As Double)
            Me.ID = id
            _name = name
            _rodLength = rodLength
            _rodCarouselCapacity = rodCarouselCapacity
            _pivotPointHeight = pivotPointHeight
            IsDirty = False
        End Sub

        Public ReadOnly Property DrillRigID As Integer
            Get
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Nothing is stored as empty, so WriteFields always has a string for each of the
                ' three text fields.
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        Public Property Manufacturer As String
            Get
                Return _manufacturer
            End Get
            Set(value As String)
                SetField(_manufacturer, If(value, String.Empty), NameOf(Manufacturer))
            End Set
        End Property

        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetField(_comments, If(value, String.Empty), NameOf(Comments))
            End Set
        End Property

        Public Property Height As Double
            Get
                Return _height
            End Get
            Set(value As Double)
                SetField(_height, value, NameOf(Height))
            End Set
        End Property

        Public Property Width As Double
            Get
                Return _width
            End Get
            Set(value As Double)
                SetField(_width, value, NameOf(Width))
            End Set
        End Property

        Public Property Length As Double
            Get
                Return _length
            End Get
            Set(value As Double)
                SetField(_length, value, NameOf(Length))
            End Set
        End Property

        Public Property LeftWallOffset As Double
            Get
                Return _leftWallOffset
            End Get
            Set(value As Double)
                SetField(_leftWallOffset, value, NameOf(LeftWallOffset))
            End Set
        End Property

        Public Property RightWallOffset As Double
            Get
                Return _rightWallOffset
            End Get
            Set(value As Double)
                SetField(_rightWallOffset, value, NameOf(RightWallOffset))
            End Set
        End Property

        ''' <summary>The height of the boom's pivot above the floor.</summary>
        Public Property PivotPointHeight As Double
            Get
                Return _pivotPointHeight
            End Get
            Set(value As Double)
                SetField(_pivotPointHeight, value, NameOf(PivotPointHeight))
            End Set
        End Property

        Public Property PivotPlaneDistance As Double
            Get
                Return _pivotPlaneDistance
            End Get
            Set(value As Double)
                SetField(_pivotPlaneDistance, value, NameOf(PivotPlaneDistance))
            End Set
        End Property

        Public Property MastLength As Double
            Get
                Return _mastLength
            End Get
            Set(value As Double)
                SetField(_mastLength, value, NameOf(MastLength))
            End Set
        End Property

        Public Property MastWidth As Double
            Get
                Return _mastWidth
            End Get
            Set(value As Double)
                SetField(_mastWidth, value, NameOf(MastWidth))
            End Set
        End Property

        Public Property MastPivotOffset As Double
            Get
                Return _mastPivotOffset
            End Get
            Set(value As Double)
                SetField(_mastPivotOffset, value, NameOf(MastPivotOffset))
            End Set
        End Property

        Public Property MastRockDrillLength As Double
            Get
                Return _mastRockDrillLength
            End Get
            Set(value As Double)
                SetField(_mastRockDrillLength, value, NameOf(MastRockDrillLength))
            End Set
        End Property

        Public Property RodLength As Double
            Get
                Return _rodLength
            End Get
            Set(value As Double)
                SetField(_rodLength, value, NameOf(RodLength))
            End Set
        End Property

        Public Property RodCarouselCapacity As Integer
            Get
                Return _rodCarouselCapacity
            End Get
            Set(value As Integer)
                SetField(_rodCarouselCapacity, value, NameOf(RodCarouselCapacity))
            End Set
        End Property

        ''' <summary>The longest hole the rig drills: its carousel of rods laid end to end.</summary>
        Public ReadOnly Property MaximumHoleLength As Double
            Get
                ' Rods laid end to end: 3.0 m rods and a carousel of 10 give 30 m. A zero in
                ' either factor gives 0.
                Return _rodLength * _rodCarouselCapacity
            End Get
        End Property

        ''' <summary>The number of rods a hole of this length takes.</summary>
        Public Function GetRodCount(holeLength As Double) As Integer
            ' Not (x > 0) also catches NaN, so a zero, negative or NaN rod or hole length yields 0
            ' rods instead of a division by zero or a NaN cast.
            If Not (_rodLength > 0) OrElse Not (holeLength > 0) Then Return 0
            ' The tiny subtraction stops a length that is a whole number of rods from taking an
            ' extra rod because of rounding error. For example, 9.0 m with 3.0 m rods gives
            ' Ceiling(3 - 1e-9) = 3, while 9.1 m gives Ceiling(3.033) = 4.
            Return CInt(System.Math.Ceiling(holeLength / _rodLength - 0.000000001))
        End Function

        ''' <summary>
        ''' The rig's outline across the drift where it stands: Width wide, centred on the point (its floor) and
        ''' Height tall, at right angles to the azimuth; from the bottom left corner (looking along the azimuth)
        ''' to the right and round, closed.
        ''' </summary>
        Public Function RetrieveDrillRigBoundary(referencePoint As Point3, azimuth As Double) As Polyline
            ' Crossing the level azimuth direction with Up gives a horizontal vector at right
            ' angles to it. Normalising makes it unit length, so multiplying by Width gives
            ' metres.
            Dim right = Vector3.CreateNormalVector(azimuth, 0).crossProduct(Vector3.Up).norm()
            ' Half the width each side: a Width of 2.4 puts the two bottom corners 1.2 m either
            ' side of the reference point.
            Dim half = (Width / 2) * right
            ' Straight up by Height whatever the azimuth, so the outline is an upright rectangle.
            Dim up = Height * Vector3.Up
            Dim bottomLeft = referencePoint - half
            Dim bottomRight = referencePoint + half
            ' Five points, with the first repeated at the end to close the rectangle: bottom left,
            ' bottom right, top right, top left.
            Return New Polyline({bottomLeft, bottomRight, bottomRight + up, bottomLeft + up, bottomLeft})
        End Function

        ''' <summary>
        ''' The mast's outline in its own frame (m): x across it, MastWidth wide about its axis, y along it from
        ''' the boom's pivot, which lies MastPivotOffset from the mast's back end; MastLength long.
        ''' </summary>
        Public Function ConstructMastOutline() As List(Of PointF)
            ' Single precision for PointF. MastWidth 0.4, MastLength 6 and MastPivotOffset 1 give
            ' x from -0.2 to 0.2 and y from -1 to 5.
            Dim half = CSng(MastWidth / 2)
            ' The back end lies behind the pivot, hence the negative y.
            Dim back = CSng(-MastPivotOffset)
            Dim front = CSng(MastLength - MastPivotOffset)
            ' Four corners with the first not repeated at the end, unlike the closed polyline of
            ' RetrieveDrillRigBoundary.
            Return New List(Of PointF) From {New PointF(-half, back), New PointF(half, back), New PointF(half, front), New PointF(-half, front)}
        End Function

        Public Property LeftRotationAngleLimit As Double
            Get
                Return _leftRotationAngleLimit
            End Get
            Set(value As Double)
                SetField(_leftRotationAngleLimit, value, NameOf(LeftRotationAngleLimit))
            End Set
        End Property

        Public Property RightRotationAngleLimit As Double
            Get
                Return _rightRotationAngleLimit
            End Get
            Set(value As Double)
                SetField(_rightRotationAngleLimit, value, NameOf(RightRotationAngleLimit))
            End Set
        End Property

        Public Property DumpForwardLimit As Double
            Get
                Return _dumpForwardLimit
            End Get
            Set(value As Double)
                SetField(_dumpForwardLimit, value, NameOf(DumpForwardLimit))
            End Set
        End Property

        Public Property DumpBackLimit As Double
            Get
                Return _dumpBackLimit
            End Get
            Set(value As Double)
                SetField(_dumpBackLimit, value, NameOf(DumpBackLimit))
            End Set
        End Property

        Public Property IgnoreRotationLimit As Boolean
            Get
                Return _ignoreRotationLimit
            End Get
            Set(value As Boolean)
                SetField(_ignoreRotationLimit, value, NameOf(IgnoreRotationLimit))
            End Set
        End Property

        Public Property UseFixedPivots As Boolean
            Get
                Return _useFixedPivots
            End Get
            Set(value As Boolean)
                SetField(_useFixedPivots, value, NameOf(UseFixedPivots))
            End Set
        End Property

        ''' <summary>The IREDES ring coordinate convention the rig's drill plans are written in.</summary>
        Public Property IREDESTransformation As Integer
            Get
                Return _iredesTransformation
            End Get
            Set(value As Integer)
                SetField(_iredesTransformation, value, NameOf(IREDESTransformation))
            End Set
        End Property

        Public Property FixedPivots As List(Of Pivot)
            Get
                Return _fixedPivots
            End Get
            Set(value As List(Of Pivot))
                ' Stored as given, Nothing included. WriteFields copes with Nothing, and
                ' ReadFields always replaces the list with a new one.
                _fixedPivots = value
                OnPropertyChanged(NameOf(FixedPivots))
            End Set
        End Property

        Public Property AvailableHoleDiameters As List(Of DrillRigHoleDiameter)
            Get
                Return _availableHoleDiameters
            End Get
            Set(value As List(Of DrillRigHoleDiameter))
                ' Nothing becomes an empty list, so WhichSlotDiametersAreMissing and WriteFields
                ' can use it without a check.
                _availableHoleDiameters = If(value, New List(Of DrillRigHoleDiameter))
                OnPropertyChanged(NameOf(AvailableHoleDiameters))
            End Set
        End Property

        Public Property RotationAngularConvention As AngularConverter
            Get
                Return _rotationAngularConvention
            End Get
            Set(value As AngularConverter)
                ' May be set to Nothing; WriteFields then writes only a False flag for it.
                SetField(_rotationAngularConvention, value, NameOf(RotationAngularConvention))
            End Set
        End Property

        Public Property DumpAngularConvention As AngularConverter
            Get
                Return _dumpAngularConvention
            End Get
            Set(value As AngularConverter)
                SetField(_dumpAngularConvention, value, NameOf(DumpAngularConvention))
            End Set
        End Property

        ''' <summary>The diameters (mm) of the slot pattern's holes that the rig has no bit for.</summary>
        Public Function WhichSlotDiametersAreMissing(slotPattern As SlotPattern) As List(Of Double)
            Dim missing As New List(Of Double)
            ' An empty list is returned for a Nothing pattern, so IsSlotPatternDrillable reports a
            ' Nothing pattern as drillable.
            If slotPattern Is Nothing Then Return missing
            ' Walks every diameter of every hole, duplicates included; the second test below drops
            ' repeats.
            For Each diameter In slotPattern.Holes.SelectMany(Function(h) h.Diameters)
                ' Diameters within 0.01 mm count as equal, both against the rig's bits and against
                ' diameters already listed. With bits of 64 and 102, holes of 64, 102.005, 127 and
                ' 127 give just [127].
                If Not _availableHoleDiameters.Any(Function(d) System.Math.Abs(d.HoleDiameter - diameter) < 0.01) AndAlso
                   Not missing.Any(Function(m) System.Math.Abs(m - diameter) < 0.01) Then
                    missing.Add(diameter)
                End If
            Next
            ' Ascending order, whatever order the holes come in.
            missing.Sort()
            Return missing
        End Function

        Public Function IsSlotPatternDrillable(slotPattern As SlotPattern) As Boolean
            ' True exactly when every diameter of the pattern has a bit within 0.01 mm.
            Return WhichSlotDiametersAreMissing(slotPattern).Count = 0
        End Function

        Public Shadows Function Clone() As DrillRig
            ' As in Detonator.Clone, the cast needs MyBase.Clone to return a DrillRig.
            Return DirectCast(MyBase.Clone(), DrillRig)
        End Function

        ''' <summary>
        ''' Writes the layout ReadFields reads back in the same order: three strings, sixteen
        ''' doubles, the carousel capacity, two flags, the convention code, the pivots, the
        ''' diameters, then the two converters. A field added or moved needs the same change in both
        ''' methods.
        ''' </summary>
        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            For Each s In {_name, _manufacturer, _comments}
                writer.WriteText(s)
            Next
            ' The order of this array is the order ReadFields reads the doubles in. Note that the
            ' rod length comes between the mast rock drill length and the left rotation limit.
            For Each v In {_height, _width, _length, _leftWallOffset, _rightWallOffset, _pivotPointHeight, _pivotPlaneDistance,
                           _mastLength, _mastWidth, _mastPivotOffset, _mastRockDrillLength, _rodLength,
                           _leftRotationAngleLimit, _rightRotationAngleLimit, _dumpForwardLimit, _dumpBackLimit}
                writer.Write(v)
            Next
            writer.Write(_rodCarouselCapacity)
            writer.Write(_ignoreRotationLimit)
            writer.Write(_useFixedPivots)
            writer.Write(_iredesTransformation)
            ' A Nothing pivot list is written as a count of 0, so ReadFields rebuilds it as an
            ' empty list.
            Dim pivots = If(_fixedPivots, New List(Of Pivot))
            ' Count first, then for each pivot its x, its y and its maximum hole count.
            writer.Write(pivots.Count)
            For Each p In pivots
                writer.Write(p.LocalPoint.x)
                writer.Write(p.LocalPoint.y)
                writer.Write(p.MaximumHoleCount)
            Next
            ' Count first, then for each entry its ID, diameter and time per length; the GUID is
            ' not written.
            writer.Write(_availableHoleDiameters.Count)
            For Each d In _availableHoleDiameters
                writer.Write(d.DrillRigHoleDiameterID)
                writer.Write(d.HoleDiameter)
                writer.Write(d.TimePerLength)
            Next
            ' Pushes everything the writer holds into the stream before the converters write
            ' straight to BaseStream, so their bytes land after the fields above.
            writer.Flush()
            For Each c In {_rotationAngularConvention, _dumpAngularConvention}
                ' Each converter is preceded by a presence flag, rotation first and then dump. The
                ' writer is flushed again before the converter writes to BaseStream.
                writer.Write(c IsNot Nothing)
                writer.Flush()
                ' The converter writes itself at the most recent format version.
                If c IsNot Nothing Then c.Write(writer.BaseStream, calmeZo.Aegis.Base.Version.MostRecent)
            Next
        End Sub

        ''' <summary>
        ''' Mirrors WriteFields field for field. The lists are rebuilt, replacing whatever the rig
        ''' held.
        ''' </summary>
        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            ' One ReadString for each of the three strings WriteFields wrote, in the order name,
            ' manufacturer, comments.
            _name = reader.ReadString() : _manufacturer = reader.ReadString() : _comments = reader.ReadString()
            _height = reader.ReadDouble() : _width = reader.ReadDouble() : _length = reader.ReadDouble()
            _leftWallOffset = reader.ReadDouble() : _rightWallOffset = reader.ReadDouble()
            _pivotPointHeight = reader.ReadDouble() : _pivotPlaneDistance = reader.ReadDouble()
            _mastLength = reader.ReadDouble() : _mastWidth = reader.ReadDouble() : _mastPivotOffset = reader.ReadDouble()
            _mastRockDrillLength = reader.ReadDouble() : _rodLength = reader.ReadDouble()
            _leftRotationAngleLimit = reader.ReadDouble() : _rightRotationAngleLimit = reader.ReadDouble()
            _dumpForwardLimit = reader.ReadDouble() : _dumpBackLimit = reader.ReadDouble()
            ' The capacity is read after all sixteen doubles, where WriteFields put it, not next
            ' to the rod length.
            _rodCarouselCapacity = reader.ReadInt32()
            _ignoreRotationLimit = reader.ReadBoolean() : _useFixedPivots = reader.ReadBoolean()
            _iredesTransformation = reader.ReadInt32()
            _fixedPivots = New List(Of Pivot)
            For i = 1 To reader.ReadInt32()
                ' x and y are read in separate statements before the count, matching the write
                ' order of x, y, count.
                Dim x = reader.ReadDouble(), y = reader.ReadDouble()
                _fixedPivots.Add(New Pivot(New Point2(x, y), reader.ReadInt32()))
            Next
            _availableHoleDiameters = New List(Of DrillRigHoleDiameter)
            For i = 1 To reader.ReadInt32()
                ' Arguments are evaluated left to right, so the ID, diameter and time per length
                ' come off the stream in their written order.
                _availableHoleDiameters.Add(New DrillRigHoleDiameter(reader.ReadInt32(), reader.ReadDouble(), reader.ReadDouble()))
            Next
            ' The If operator evaluates only the chosen branch, so the converter reads from
            ' BaseStream only when the flag was True; otherwise the field becomes Nothing.
            _rotationAngularConvention = If(reader.ReadBoolean(), New AngularConverter(reader.BaseStream), Nothing)
            ' Read after the rotation convention, in the order WriteFields wrote them.
            _dumpAngularConvention = If(reader.ReadBoolean(), New AngularConverter(reader.BaseStream), Nothing)
        End Sub

    End Class

End Namespace
