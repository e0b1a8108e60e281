' Wraps one hole of a slot pattern so a property grid can show and edit its name, loaded flag,
' diameters, sequence and X/Y position. Lengths are stored in metres on the underlying hole and
' shown as text in millimetres or inches, as DisplayBaseUnits selects. Each setter parses and
' converts the text back to metres, rejects positions or diameters that would overlap another hole
' of the same pattern, writes through to the hole, then raises PropertyChanged. The constructor
' copies the hole's current values and builds the grid metadata list once.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Strings
Imports StromaPropertyGrid
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry

Public Class CustomSlotPatternHole
    Implements IStromaPropertyGrid
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The hole being edited; every setter except DisplayBaseUnits writes its new value through to
    ''' this object.
    ''' </summary>
    Private _slotPatternHole As UUBase.Common.Core.SlotPatternHole
    ''' <summary>
    ''' Pattern whose Holes are scanned by the collision checks; if it is Nothing, those checks
    ''' throw whenever a hole is given.
    ''' </summary>
    Private _slotPattern As UUBase.Common.Core.SlotPattern
    ''' <summary>
    ''' True shows and parses lengths in millimetres, False in inches; it defaults to False, so a
    ''' new instance works in inches.
    ''' </summary>
    Private _displayBaseUnits As Boolean

    ''' <summary>The property-grid view of a hole of the slot pattern given.</summary>
    Public Sub New(hole As UUBase.Common.Core.SlotPatternHole, pattern As UUBase.Common.Core.SlotPattern)
        _slotPatternHole = hole
        _slotPattern = pattern
        _name = hole.ID
        _loaded = hole.Loaded
        ' A hole with no Radii gets an empty list, so Diameters then reads as an empty string.
        _radii = If(hole.Radii Is Nothing, New List(Of Double), New List(Of Double)(hole.Radii))
        ' Copied as is; the Sequence getter turns a non-positive value into Nothing.
        _sequence = hole.Sequence
        _propertyList = New List(Of PropertySettings)
        buildPropertySettingsList()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <Browsable(False)>
    Public Property DisplayBaseUnits() As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            _displayBaseUnits = value
        End Set
    End Property

    Public Const PI_NAME As String = "Name"

    Private _name As String
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
            _slotPatternHole.ID = _name
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_NAME))
        End Set
    End Property


    Public Const PI_LOADED As String = "Loaded"
    Private _loaded As Boolean
    Public Property Loaded() As Boolean
        Get
            Return _loaded
        End Get
        Set(value As Boolean)
            ' _loaded is assigned before Sequence is reset, because the Sequence setter reads
            ' Loaded.
            _loaded = value
            _slotPatternHole.Loaded = _loaded
            ' Unloading goes through the Sequence setter, so a Sequence change event is raised
            ' before the Loaded one.
            If Not _loaded Then
                'If not loaded then sequence is not applicable
                Me.Sequence = -1
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_LOADED))
        End Set
    End Property

    Public Const PI_DIAMETER As String = "Diameters"
    Private _radii As List(Of Double)
    Public Property Diameters() As String
        Get
            ' Rounds to the nearest 0.1 of the display unit, e.g. 0.0254 converts to 1 in and
            ' shows as "Ø1 (in)"; the 0.### format drops trailing zeros.
            Dim rounding As New Rounding(Rounding.RoundingOptions.Nearest, 0.1)
            Dim returnText As String = String.Empty
            For Each radius In _radii
                Dim radiusText As String = String.Empty
                If DisplayBaseUnits Then
                    radiusText = String.Format("Ø{0:0.###} (mm)", rounding.Round(Units.Length.Convert(radius, Units.Length.Unit.Meter, Units.Length.Unit.Millimeter)))
                Else
                    radiusText = String.Format("Ø{0:0.###} (in)", rounding.Round(Units.Length.Convert(radius, Units.Length.Unit.Meter, Units.Length.Unit.Inch)))
                End If
                ' Entries are joined with ", " in list order.
                If returnText = String.Empty Then
                    returnText = radiusText
                Else
                    returnText = String.Format("{0}, {1}", returnText, radiusText)
                End If
            Next
            Return returnText
        End Get
        Set(value As String)
            Dim radii As List(Of Double) = value.ExtractDoubleList
            Dim i As Integer
            ' NaN and non-positive entries are dropped; if none remain, the setter throws and
            ' neither the hole nor _radii changes.
            radii.RemoveAll(Function(d) Double.IsNaN(d) OrElse d <= 0)
            If radii.Count = 0 Then
                Throw New Exception("No valid diameter was entered.")
            End If
            For i = 0 To radii.Count - 1
                If _displayBaseUnits Then
                    radii(i) = Units.Length.Convert(radii(i), Units.Length.Unit.Millimeter, Units.Length.Unit.Meter)
                Else
                    radii(i) = Units.Length.Convert(radii(i), Units.Length.Unit.Inch, Units.Length.Unit.Meter)
                End If
            Next
            ' Sorting puts the largest value last; half of it is checked for collisions. E.g. "10,
            ' 20" in mm becomes 0.01 and 0.02 m, so a radius of 0.01 m is tested.
            radii.Sort()
            If Me.CollisionAfterNewRadius(_slotPatternHole, radii.Last / 2) Then
                Throw New Exception("A selected hole collides with another hole.")
            End If
            ' A copy is taken before the loop below halves the list in place, so _radii keeps the
            ' unhalved values.
            _radii = New List(Of Double)(radii)
            For i = 0 To radii.Count - 1
                radii(i) /= 2
            Next
            ' The hole receives the halved values in ascending order.
            _slotPatternHole.Radii = radii.ToArray
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_DIAMETER))
        End Set
    End Property

    Public Const PI_SEQUENCE As String = "Sequence"
    Private _sequence As Integer
    Public Property Sequence() As Integer?
        Get
            If _sequence > 0 Then
                Return _sequence
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Only a positive value on a loaded hole is kept; anything else is stored as -1. E.g.
            ' setting 3 while Loaded is False stores -1, as does setting 0 or Nothing.
            _sequence = If(Loaded AndAlso
                      value.HasValue AndAlso
                      value.Value > 0, value.Value, -1)
            _slotPatternHole.Sequence = _sequence
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_SEQUENCE))
        End Set
    End Property

    Public Const PI_X As String = "X"
    Private _x As String
    Public Property X() As String
        Get
            If _slotPatternHole IsNot Nothing Then
                ' Rounds to 0.0001 of the display unit, e.g. an X of 0.1 in metres shows as "100
                ' (mm)".
                Dim rounding As New Rounding(Rounding.RoundingOptions.Nearest, 0.0001)                                        '0.0001 of the display unit
                Dim returnText As String
                If DisplayBaseUnits Then
                    returnText = String.Format("{0} (mm)", rounding.Round(Units.Length.Convert(_slotPatternHole.X, Units.Length.Unit.Meter, Units.Length.Unit.Millimeter)))
                Else
                    returnText = String.Format("{0} (in)", rounding.Round(Units.Length.Convert(_slotPatternHole.X, Units.Length.Unit.Meter, Units.Length.Unit.Inch)))
                End If
                Return returnText
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            Dim newValue As Double = value.ExtractDouble
            ' Text that yields NaN is ignored: no change, no exception and no event.
            If Not Double.IsNaN(newValue) Then
                Dim newX As Double
                If _displayBaseUnits Then
                    newX = Units.Length.Convert(newValue, Units.Length.Unit.Millimeter, Units.Length.Unit.Meter)
                Else
                    newX = Units.Length.Convert(newValue, Units.Length.Unit.Inch, Units.Length.Unit.Meter)
                End If
                ' The test uses the new X with the current Y and the hole's current radius; on a
                ' collision it throws before assigning, so the hole keeps its old position.
                If Me.CollisionAfterNewPosition(_slotPatternHole, New PointF(newX, _slotPatternHole.Y)) Then
                    Throw New Exception("A selected hole collides with another hole.")
                Else
                    _slotPatternHole.X = newX
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_X))
            End If
        End Set
    End Property


    Public Const PI_Y As String = "Y"
    Private _y As String
    Public Property Y() As String
        Get
            If _slotPatternHole Is Nothing Then
                Return String.Empty
            Else
                Dim rounding As New Rounding(Rounding.RoundingOptions.Nearest, 0.0001)                                  '0.0001 of the display unit
                Dim returnText As String
                If DisplayBaseUnits Then
                    returnText = String.Format("{0} (mm)", rounding.Round(Units.Length.Convert(_slotPatternHole.Y, Units.Length.Unit.Meter, Units.Length.Unit.Millimeter)))
                Else
                    returnText = String.Format("{0} (in)", rounding.Round(Units.Length.Convert(_slotPatternHole.Y, Units.Length.Unit.Meter, Units.Length.Unit.Inch)))
                End If
                Return returnText
            End If
        End Get
        Set(value As String)
            Dim newValue As Double = value.ExtractDouble
            ' Same as X: NaN input is silently ignored.
            If Not Double.IsNaN(newValue) Then
                Dim newY As Double
                If _displayBaseUnits Then
                    newY = Units.Length.Convert(newValue, Units.Length.Unit.Millimeter, Units.Length.Unit.Meter)
                Else
                    newY = Units.Length.Convert(newValue, Units.Length.Unit.Inch, Units.Length.Unit.Meter)
                End If
                ' The test uses the current X with the new Y; a collision throws and leaves Y
                ' unchanged.
                If Me.CollisionAfterNewPosition(_slotPatternHole, New PointF(_slotPatternHole.X, newY)) Then
                    Throw New Exception("A selected hole collides with another hole.")
                Else
                    _slotPatternHole.Y = newY
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_Y))
            End If
        End Set
    End Property

    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"
    ''' <summary>
    ''' Filled once by the constructor; each entry is keyed by a PI_ constant equal to its
    ''' property's name.
    ''' </summary>
    Protected _propertyList As List(Of PropertySettings)
    <Browsable(False)>
    Public ReadOnly Property PropertySettingsList As List(Of PropertySettings) Implements IStromaPropertyGrid.PropertySettingsList
        Get
            Return _propertyList
        End Get
    End Property

    ''' <summary>
    ''' Adds settings in the order X, Y, Diameters, Name, Loaded, Sequence, all under one category;
    ''' the list is not cleared, so a second call would add duplicates.
    ''' </summary>
    Protected Sub buildPropertySettingsList()
        Dim xStep As New PropertySettings(PI_X)
        With xStep
            .DisplayName = PI_X
            .Description = My.Resources.UI_Strings.str_The_position_of_the_hole
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(xStep)
        End With

        Dim yStep As New PropertySettings(PI_Y)
        With yStep
            .DisplayName = PI_Y
            .Description = My.Resources.UI_Strings.str_The_position_of_the_hole1
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(yStep)
        End With

        Dim diameter As New PropertySettings(PI_DIAMETER)
        With diameter
            .DisplayName = My.Resources.UI_Strings.str_Diameter1
            .Description = My.Resources.UI_Strings.str_The_diameter_of_the_hole
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(diameter)
        End With

        Dim existingNames As New PropertySettings(PI_NAME)
        With existingNames
            .DisplayName = My.Resources.UI_Strings.str_Name1
            .Description = My.Resources.UI_Strings.str_The_name_of_the_hole
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(existingNames)
        End With

        Dim loadedSetting As New PropertySettings(PI_LOADED)
        With loadedSetting
            .DisplayName = My.Resources.UI_Strings.str_Loaded
            .Description = My.Resources.UI_Strings.str_Set_if_the_hole_is_loaded
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(loadedSetting)
        End With

        Dim sequenceSetting As New PropertySettings(PI_SEQUENCE)
        With sequenceSetting
            .DisplayName = My.Resources.UI_Strings.str_Sequence
            .Description = My.Resources.UI_Strings.str_Specify_the_sequence_of_the_hole
            .Category = My.Resources.UI_Strings.str_Hole_Properties
            _propertyList.Add(sequenceSetting)
        End With
    End Sub
    ''' <summary>
    ''' Tests whether the selected hole, kept at its current point but given newRadius, would
    ''' overlap any other hole of the pattern. A Nothing hole gives False. The test is strict, so
    ''' touching circles pass: holes 0.03 m apart with radii 0.01 and 0.02 give 0.03 &lt; 0.03,
    ''' which is false.
    ''' </summary>
    Public Function CollisionAfterNewRadius(selectedHole As UUBase.Common.Core.SlotPatternHole, newRadius As Double) As Boolean

        If selectedHole Is Nothing Then

        ElseIf _slotPattern Is Nothing Then
            Throw New Exception("_slotPattern must not be nothing")
        Else
            For Each hole As UUBase.Common.Core.SlotPatternHole In _slotPattern.Holes
                ' The hole is found by reference, so it is never tested against itself.
                If hole Is selectedHole Then

                Else
                    ' The distance between centres is compared with the sum of the two radii.
                    Dim distance As VectorF = VectorF.FromDifferenceOf(hole.Point, selectedHole.Point)
                    If distance.Length < hole.Radius + newRadius Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tests whether moving the selected hole to newPosition, with its own current Radius, would
    ''' overlap another hole of the pattern. A Nothing hole gives False, and a Nothing pattern
    ''' throws. E.g. a hole of radius 0.005 moved to 0.012 from a hole of radius 0.01 collides,
    ''' since 0.012 &lt; 0.015.
    ''' </summary>
    Public Function CollisionAfterNewPosition(selectedHole As UUBase.Common.Core.SlotPatternHole, newPosition As PointF) As Boolean
        If selectedHole Is Nothing Then
            Return False
        Else
            If _slotPattern Is Nothing Then
                Throw New Exception("_slotPattern must not be nothing")
            Else
                For Each hole As UUBase.Common.Core.SlotPatternHole In _slotPattern.Holes
                    ' Reference comparison skips the moved hole itself, so its old position never
                    ' blocks the move.
                    If hole Is selectedHole Then
                    Else
                        Dim distance As VectorF = VectorF.FromDifferenceOf(hole.Point, newPosition)
                        If distance.Length < hole.Radius + selectedHole.Radius Then
                            Return True
                        End If
                    End If
                Next
            End If
        End If
        Return False
    End Function
End Class
