Imports System.ComponentModel
Imports System.Drawing
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Holds area figures for one slot and raises PropertyChanged for each figure. A setter only
''' notifies when the new value differs from the stored one.
''' </summary>
Public Class SlotProperties
  Implements INotifyPropertyChanged

  Private _Slot As SlotPattern

	''' <summary>The figures of the slot pattern given, worked out again whenever it changes.</summary>
	Public Sub New(slot As SlotPattern)
		_Slot = slot
		If slot IsNot Nothing Then AddHandler slot.Changed, AddressOf AegisModifiedEventHandler
		Calculate(slot)
	End Sub

	''' <summary>
	''' Recomputes every figure from the held slot whenever this handler is invoked.
	''' </summary>
	Private Sub AegisModifiedEventHandler(sender As Object, e As EventArgs)
		Calculate(_Slot)
	End Sub
#Region "Properties"
	Public Const PI_CUTAREA As String = "CutArea"
  Private _CutArea As Double
  ''' <summary>
  ''' The area of the slot according to the planned drill pattern boundary (in square meters).
  ''' </summary>
  Public Property CutArea() As Double
    Get
      Return _CutArea
		End Get
		Set(ByVal value As Double)
			' Calculate first sets every figure to zero and then assigns the new value. A non-zero
			' figure can therefore notify twice in one recalculation.
			If _CutArea = value Then Exit Property
			_CutArea = value
			OnPropertyChanged(PI_CUTAREA)
		End Set
  End Property

	Public Const PI_HOLECOUNT As String = "HoleCount"
  Private _HoleCount As Double
  ''' <summary>
  ''' The number of planned holes to be drilled.
  ''' </summary>
  Public Property HoleCount() As Double
    Get
      Return _HoleCount
    End Get
    Set(ByVal value As Double)
      If _HoleCount = value Then Exit Property
      _HoleCount = value
      OnPropertyChanged(PI_HOLECOUNT)
    End Set
  End Property

  Public Const PI_DRILLEDAREA As String = "DrilledArea"
  Private _DrilledArea As Double
  ''' <summary>
  ''' The area displaced by the planned holes (in square meters). Any hole that is not contained in the slot's boundary is not counted here.
  ''' </summary>
  Public Property DrilledArea() As Double
    Get
      Return _DrilledArea
    End Get
    Set(ByVal value As Double)
      If _DrilledArea = value Then Exit Property
      _DrilledArea = value
      OnPropertyChanged(PI_DRILLEDAREA)
    End Set
  End Property

  Public Const PI_LOADEDAREA As String = "LoadedArea"
  Private _LoadedArea As Double
  ''' <summary>
  ''' The area of the slot occupied by planned loaded holes (in square meters). Holes outside of the slot boundary are not counted here.
  ''' </summary>
  Public Property LoadedArea() As Double
    Get
      Return _LoadedArea
    End Get
    Set(ByVal value As Double)
      If _LoadedArea = value Then Exit Property
      _LoadedArea = value
      OnPropertyChanged(PI_LOADEDAREA)
    End Set
  End Property

  Public Const PI_EMPTYAREA As String = "EmptyArea"
  Private _EmptyArea As Double
  ''' <summary>
  ''' The area of the slot occupied by planned empty holes (in square meters). Holes outside of the slot boundary are not counted here.
  ''' </summary>
  Public Property EmptyArea() As Double
    Get
      Return _EmptyArea
    End Get
    Set(ByVal value As Double)
      If _EmptyArea = value Then Exit Property
      _EmptyArea = value
      OnPropertyChanged(PI_EMPTYAREA)
    End Set
  End Property

  Public Const PI_PERCENTDRILLED As String = "PercentDrilled"
  Private _PercentDrilled As Double
  ''' <summary>
  ''' Percent of area containing holes in the slot (0->100). Holes outside of the boundary are not counted here.
  ''' </summary>
  Public Property PercentDrilled() As Double
    Get
      Return _PercentDrilled
    End Get
    Set(ByVal value As Double)
      If _PercentDrilled = value Then Exit Property
      _PercentDrilled = value
      OnPropertyChanged(PI_PERCENTDRILLED)
    End Set
  End Property

  Public Const PI_PERCENTLOADED As String = "PercentLoaded"
  Private _PercentLoaded As Double
  ''' <summary>
  ''' Percent of area containing loaded holes in the slot (0->100). Holes outside of the boundary are not counted here.
  ''' </summary>
  Public Property PercentLoaded() As Double
    Get
      Return _PercentLoaded
    End Get
    Set(ByVal value As Double)
      If _PercentLoaded = value Then Exit Property
      _PercentLoaded = value
      OnPropertyChanged(PI_PERCENTLOADED)
    End Set
  End Property

  Public Const PI_PERCENTEMPTY As String = "PercentEmpty"
  Private _PercentEmpty As Double
  ''' <summary>
  ''' Percent of area containing empty holes in the slot (0->100). Holes outside of the boundary are not counted here.
  ''' </summary>
  Public Property PercentEmpty() As Double
    Get
      Return _PercentEmpty
    End Get
    Set(ByVal value As Double)
      If _PercentEmpty = value Then Exit Property
      _PercentEmpty = value
      OnPropertyChanged(PI_PERCENTEMPTY)
    End Set
  End Property
#End Region

  Protected Sub OnPropertyChanged(ByVal propertyName As String)
    ' The delegate is copied before the check, so a listener removed between the check and the
    ' call cannot leave a null invocation.
    Dim handler As PropertyChangedEventHandler = PropertyChangedEvent
    ' Raise the PropertyChanged event, passing the name of the property whose value has changed.

    If handler Is Nothing Then
      Return
    End If
    handler(Me, New PropertyChangedEventArgs(propertyName))
  End Sub


  ''' <summary>
  ''' Recalculates the drilled area, loaded and empty area, and the number of holes. Also, attempts to set up the PercentDrilled,
  ''' PercentLoaded, and PercentEmpty properties of this object.
  ''' </summary>
  Private Sub Calculate(ByVal slt As SlotPattern)
    ' Every figure is zeroed first, so a missing slot or boundary leaves all figures at zero
    ' rather than at values from an earlier slot.
    HoleCount = 0 : DrilledArea = 0 : LoadedArea = 0 : EmptyArea = 0 : PercentDrilled = 0 : PercentLoaded = 0 : PercentEmpty = 0 : CutArea = 0
    If slt Is Nothing OrElse slt.Boundary Is Nothing Then
      Return
    Else
      Dim bound As PathF = slt.Boundary

      CutArea = bound.Area()

      For Each hole As SlotPatternHole In slt.Holes
        ' Only the last radius in Radii is used, so Radii must not be empty. Example: radius 0.05
        ' gives an area of about 0.00785.
        Dim radius As Double = hole.Radii(hole.Radii.Count - 1)
        Dim holeArea As Double = Math.PI * radius ^ 2

        ' A hole counts when its centre is inside or its circle reaches an edge. Its full area is
        ' then added, even the part lying outside the boundary.
        If bound.ContainsPoint(hole.Point) OrElse holeIntersectsBoundary(hole.Point, radius, bound) Then
          'If the hole is within the cut boundary:
          HoleCount += 1 : DrilledArea += holeArea
        Else
          'The hole is outside of the cut boundary. Don't count it then.
          Continue For
        End If

        ' Each counted hole goes to exactly one of these totals, so LoadedArea plus EmptyArea
        ' equals DrilledArea.
        If hole.Loaded Then
          LoadedArea += holeArea
        Else
          EmptyArea += holeArea
        End If
      Next

      ' Example: CutArea 20 and DrilledArea 0.5 give 2.5. With a CutArea of zero, Double division
      ' yields Infinity, or NaN when the numerator is also zero.
      PercentDrilled = 100 * DrilledArea / CutArea
      PercentLoaded = 100 * LoadedArea / CutArea
      PercentEmpty = 100 * EmptyArea / CutArea
    End If
  End Sub

	''' <summary>
	''' Returns True when any boundary edge, including the closing edge, lies within radius of the
	''' centre. A negative radius always gives False.
	''' </summary>
	Private Function holeIntersectsBoundary(ByVal pointInner As PointF, ByVal radius As Double, ByVal boundary As PathF) As Boolean
		If radius < 0 Then Return False

    If boundary Is Nothing Then Return False

    For idx As Integer = 0 To boundary.Points.Count - 2
      Dim EndPnt1 As Drawing.PointF = boundary.Points(idx)
      Dim EndPnt2 As Drawing.PointF = boundary.Points(idx + 1)
      Dim lineF As LineSegmentF = New LineSegmentF(EndPnt1, EndPnt2)
      If lineF.DistanceTo(pointInner) <= radius Then Return True
    Next

    ' Treats the boundary as closed by joining the last point back to the first. Points(0)
    ' requires at least one boundary point.
    Dim firstPnt As Drawing.PointF = boundary.Points(0)
    Dim lastPnt As Drawing.PointF = boundary.Points(boundary.Points.Count - 1)
    Dim closingLine As LineSegmentF = New LineSegmentF(firstPnt, lastPnt)
    If closingLine.DistanceTo(pointInner) <= radius Then Return True

    Return False
  End Function

#Region "Events"
  Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
#End Region
End Class
