' Holds the settings for generating ring outlines as bindable properties, and each setter raises
' PropertyChanged through OnPropertyChanged, using its name constant, only when the value actually
' changes. GenerateRingOutlines takes the current settings, passes them into a
' RingOutlineGenerator through BuildRingOutlineGenerator, and then asks that generator for one
' outline per selected ring. It wraps each outline in an AegisPath named from GroupName and the
' ring's Id. SelectedRings must be non-null before generation because it is iterated directly.
' IncreaseDecimalDigits and DecreaseDecimalDigits step NumDecimalDigits only within 0 to 15.
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry

Public Class GenerateRingOutlineController
    Implements INotifyPropertyChanged

#Region "Properties"

    Public Property Meshes As AegisMeshList

    ''' <summary>
    ''' Protected, so derived classes can read or write the digit count without raising
    ''' PropertyChanged.
    ''' </summary>
    Protected _numDecimalDigits As Integer
    Public Overridable Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)
            ' Skipping equal values keeps listeners from being notified when nothing changed.
            If _numDecimalDigits = value Then Return
            _numDecimalDigits = value
            OnPropertyChanged(PI_DECIMAL_DIGITS)
        End Set
    End Property

    ''' <summary>
    ''' Each constant matches its property's name, so listeners can compare the event's PropertyName
    ''' against these constants.
    ''' </summary>
    Public Const PI_DECIMAL_DIGITS As String = "NumDecimalDigits"

    Private _ringset As RingSet
    Public Property Ringset As RingSet
        Get
            Return _ringset
        End Get
        Set(value As RingSet)
            ' This is a reference comparison. A different RingSet instance with the same contents
            ' still raises the event, and reassigning the same instance raises nothing.
            If value IsNot _ringset Then
                _ringset = value
                OnPropertyChanged(PI_RINGSET)
            End If
        End Set
    End Property
    Public Const PI_RINGSET As String = "Ringset"

    Private _selectedRings As List(Of RingEntity)
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _selectedRings
        End Get
        Set(value As List(Of RingEntity))
            ' Adding to or removing from the current list raises no notification. Only assigning a
            ' different list instance does.
            If value IsNot _selectedRings Then
                _selectedRings = value
                OnPropertyChanged(PI_SELECTEDRINGS)
            End If
        End Set
    End Property
    Public Const PI_SELECTEDRINGS As String = "SelectedRings"

    Private _groupName As String
    Public Property GroupName As String
        Get
            Return _groupName
        End Get
        Set(value As String)
            ' The shared String.Equals treats two Nothing values as equal, but Nothing and an
            ' empty string differ, so switching between them raises the event.
            If String.Equals(value, _groupName) Then Return
            _groupName = value
            OnPropertyChanged(PI_GROUP_NAME)
        End Set
    End Property
    Public Const PI_GROUP_NAME As String = "GroupName"

    Private _outlineColor As Color
    Public Property OutlineColor As Color
        Get
            Return _outlineColor
        End Get
        Set(value As Color)
            If value = _outlineColor Then Return
            _outlineColor = value
            OnPropertyChanged(PI_OUTLINE_COLOR)
        End Set
    End Property
    Public Const PI_OUTLINE_COLOR As String = "OutlineColor"

    Private _collarOffset As Double
    Public Property CollarOffset As Double
        Get
            Return _collarOffset
        End Get
        Set(value As Double)
            ' When DoubleEquals reports the new value as equal within 0.000001, the setter returns
            ' and the old value is kept rather than the new one. LeftOffset, ToeOffset and
            ' RightOffset use the same tolerance.
            If DoubleHelper.DoubleEquals(value, _collarOffset, 0.000001) Then Return
            _collarOffset = value
            OnPropertyChanged(PI_COLLAR_OFFSET)
        End Set
    End Property
    Public Const PI_COLLAR_OFFSET As String = "CollarOffset"

    Private _toeOffset As Double
    Public Property ToeOffset As Double
        Get
            Return _toeOffset
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, _toeOffset, 0.000001) Then Return
            _toeOffset = value
            OnPropertyChanged(PI_TOE_OFFSET)
        End Set
    End Property
    Public Const PI_TOE_OFFSET As String = "ToeOffset"

    Private _leftOffset As Double
    Public Property LeftOffset As Double
        Get
            Return _leftOffset
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, _leftOffset, 0.000001) Then Return
            _leftOffset = value
            OnPropertyChanged(PI_LEFT_OFFSET)
        End Set
    End Property
    Public Const PI_LEFT_OFFSET As String = "LeftOffset"

    Private _rightOffset As Double
    Public Property RightOffset As Double
        Get
            Return _rightOffset
        End Get
        Set(value As Double)
            ' This is the same tolerance check as the other offsets, written as a negated
            ' condition instead of an early return.
            If Not DoubleHelper.DoubleEquals(value, _rightOffset, 0.000001) Then
                _rightOffset = value
                OnPropertyChanged(PI_RIGHT_OFFSET)
            End If
        End Set
    End Property
    Public Const PI_RIGHT_OFFSET As String = "RightOffset"

    Private _measureFrom As RingOutlineGenerator.MeasureFrom
    Public Property MeasureFrom As RingOutlineGenerator.MeasureFrom
        Get
            Return _measureFrom
        End Get
        Set(value As RingOutlineGenerator.MeasureFrom)
            If value = _measureFrom Then Return
            _measureFrom = value
            OnPropertyChanged(PI_MEASURE_FROM)
        End Set
    End Property
    Public Const PI_MEASURE_FROM As String = "MeasureFrom"

    Private _leftRightOffsetMode As RingOutlineGenerator.OffsetMode
    Public Property LeftRightOffsetMode As RingOutlineGenerator.OffsetMode
        Get
            Return _leftRightOffsetMode
        End Get
        Set(value As RingOutlineGenerator.OffsetMode)
            If value <> _leftRightOffsetMode Then
                _leftRightOffsetMode = value
                OnPropertyChanged(PI_LEFT_RIGHT_OFFSET_MODE)
            End If
        End Set
    End Property
    Public Const PI_LEFT_RIGHT_OFFSET_MODE As String = "LeftRightOffsetMode"

    Private _includeSlot As Boolean
    Public Property IncludeSlot As Boolean
        Get
            Return _includeSlot
        End Get
        Set(value As Boolean)
            If value = _includeSlot Then Return
            _includeSlot = value
            OnPropertyChanged(PI_INCLUDE_SLOT)
        End Set
    End Property
    Public Const PI_INCLUDE_SLOT As String = "IncludeSlot"

    Private _extendToMesh As Boolean
    Public Property ExtendToMesh As Boolean
        Get
            Return _extendToMesh
        End Get
        Set(value As Boolean)
            ' Equals(Object, Object) compares the two Booleans by value, so it behaves like the =
            ' checks in the other Boolean setters.
            If Equals(value, _extendToMesh) Then Return
            _extendToMesh = value
            OnPropertyChanged(PI_EXTEND_TO_MESH)
        End Set
    End Property
    Public Const PI_EXTEND_TO_MESH As String = "ExtendToMesh"

    Private _meshTypeToTrace As AegisMesh.MeshType
    Public Property MeshTypeToTrace As AegisMesh.MeshType
        Get
            Return _meshTypeToTrace
        End Get
        Set(value As AegisMesh.MeshType)
            If value = _meshTypeToTrace Then Return
            _meshTypeToTrace = value
            OnPropertyChanged(PI_MESH_TYPE_TO_TRACE)
        End Set
    End Property
    Public Const PI_MESH_TYPE_TO_TRACE As String = "MeshTypeToTrace"

    Private _intersectionLocation As RingOutlineGenerator.IntersectionPoint
    Public Property IntersectionLocation As RingOutlineGenerator.IntersectionPoint
        Get
            Return _intersectionLocation
        End Get
        Set(value As RingOutlineGenerator.IntersectionPoint)
            If Equals(value, _intersectionLocation) Then Return
            _intersectionLocation = value
            OnPropertyChanged(PI_INTERSECTION_LOCATION)
        End Set
    End Property
    Public Const PI_INTERSECTION_LOCATION As String = "IntersectionLocation"

    Private _limitToStopeLimit As Boolean
    Public Property LimitToStopeLimit As Boolean
        Get
            Return _limitToStopeLimit
        End Get
        Set(value As Boolean)
            If Equals(value, _limitToStopeLimit) Then Return
            _limitToStopeLimit = value
            OnPropertyChanged(PI_LIMIT_TO_STOPE_LIMIT)
        End Set
    End Property
    Public Const PI_LIMIT_TO_STOPE_LIMIT As String = "LimitToStopeLimit"

#End Region

#Region "Methods"

    ''' <summary>
    ''' One generator is built per call, so every ring in a batch uses the same settings. Rings
    ''' whose GetRingOutline result is Nothing are skipped. The list therefore follows SelectedRings
    ''' order but can be shorter than it, or empty.
    ''' </summary>
    Public Function GenerateRingOutlines() As List(Of AegisPath)

        Dim ringOutlines = new List(Of AegisPath)()
        Dim outlineGenerator = BuildRingOutlineGenerator()
        For Each ringId As RingEntity In SelectedRings
            ' The resource format string receives GroupName as argument 0 and the ring's Id as
            ' argument 1.
            Dim outlineName = String.Format(My.Resources.UI_Strings.RingEntity_DrawOutline_Outline, GroupName, ringId.Id)
            Dim outline = outlineGenerator.GetRingOutline(ringId)
            If outline IsNot Nothing Then
                ' The path takes the outline's points, the current OutlineColor, the computed name
                ' and an empty string as its fourth argument, and GroupName is also set on the
                ' path itself.
                ringOutlines.Add(New AegisPath(outline.Points,OutlineColor,outlineName,String.Empty) With {.GroupName = GroupName})
            End If
        Next

        Return ringOutlines
        
    End Function

    ''' <summary>
    ''' Arguments are passed by position. LeftOffset, RightOffset, CollarOffset and ToeOffset are
    ''' all Doubles, so swapping any two would still compile but would feed the wrong offsets to the
    ''' generator.
    ''' </summary>
    Public Function BuildRingOutlineGenerator() As RingOutlineGenerator
        Return new RingOutlineGenerator(LeftOffset,RightOffset,CollarOffset,ToeOffset,MeasureFrom,LeftRightOffsetMode,IncludeSlot,ExtendToMesh,Meshes,MeshTypeToTrace,IntersectionLocation,LimitToStopeLimit)
    End Function

    Public Sub DecreaseDecimalDigits()
        ' The count floors at 0. For example, calling this at 0 changes nothing and raises no
        ' event.
        If NumDecimalDigits > 0 Then
            NumDecimalDigits -= 1
        End If
    End Sub

    Public Sub IncreaseDecimalDigits()
        ' The count caps at 15. From 14 it moves to 15 and raises PropertyChanged once, and at 15
        ' it does nothing. Assigning NumDecimalDigits directly is not clamped by these bounds.
        If NumDecimalDigits < 15 Then
            NumDecimalDigits += 1
        End If
    End Sub

#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The string is sent as the changed property's name, so it should be one of the name
    ''' constants. RaiseEvent does nothing when no handler is attached.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

End Class
