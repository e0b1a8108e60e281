''' <summary>
''' A bindable grid row that mirrors one ring entity: it shows the entity's name, azimuth and dump,
''' and holds the order, burdens and reference-line distances that other code pushes in. Each value
''' has a property setter, which is the path an edit in the grid takes, and a public Update method,
''' which other code uses to change the value without raising a grid event. Both paths store the
''' value and raise PropertyChanged only when it differs from the stored one. The setter then always
''' raises its own *ChangedInGrid event with the entity as sender, even when nothing changed. The
''' row listens to the entity and to the entity's current ring so that a change to the ring's Id
''' refreshes the shown name.
''' </summary>
Public Class StopeLayoutGrid_BindingRow : Implements ComponentModel.INotifyPropertyChanged, CalteNor.IContainReadonlyProperties

#Region "Delegates and events"

  Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

  Public Delegate Sub BurdenPreviousValueChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event BurdenPreviousValueChangedInGrid As BurdenPreviousValueChangedInGridEventHandler

  Public Delegate Sub BurdenNextValueChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event BurdenNextValueChangedInGrid As BurdenNextValueChangedInGridEventHandler

  Public Delegate Sub AzimuthChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event AzimuthChangedInGrid As AzimuthChangedInGridEventHandler

  Public Delegate Sub DumpChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event DumpChangedInGrid As DumpChangedInGridEventHandler

  Public Delegate Sub NameChangedInGridEventHandler(sender As Object, new_value As String)
  Public Event NameChangedInGrid As NameChangedInGridEventHandler

  Public Delegate Sub DistanceFromStartChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event DistanceFromStartChangedInGrid As DistanceFromStartChangedInGridEventHandler

  Public Delegate Sub DistanceFromEndChangedInGridEventHandler(sender As Object, new_value As Double)
  Public Event DistanceFromEndChangedInGrid As DistanceFromEndChangedInGridEventHandler

#End Region

#Region "Backend Fields"

  ''' <summary>
  ''' The ring whose PropertyChanged this row is subscribed to. It is kept so that the handler can
  ''' be removed from that same instance once the entity's Ring is replaced.
  ''' </summary>
  Private _ringdot_ring As UUBase.Common.Core.Ring

#End Region

#Region "Binding Fields"

  ''' <summary>
  ''' Passed as the sender of every *ChangedInGrid event, so listeners learn which ring entity was
  ''' edited rather than which row.
  ''' </summary>
  Public ReadOnly Property AssociatedRingEntity As RingEntity

  ''' <summary>
  ''' The row of a ring: it follows the ring entity (and its ring's Id for the name) and shows its
  ''' current name, azimuth and dump; the controller fills the order, burdens and distances.
  ''' </summary>
  Public Sub New(ringEntity As RingEntity)
    AssociatedRingEntity = ringEntity
    ' Without an entity the row makes no subscriptions, and every value keeps its default (name
    ' Nothing, numbers 0).
    If ringEntity Is Nothing Then Return
    AddHandler ringEntity.PropertyChanged, AddressOf OnRingEntityChanged
    _ringdot_ring = ringEntity.Ring
    If _ringdot_ring IsNot Nothing Then AddHandler _ringdot_ring.PropertyChanged, AddressOf OnRingChanged
    UpdateNameValue(ringEntity.Id)
    UpdateAzimuthValue(ringEntity.Azimuth)
    UpdateDumpValue(ringEntity.Dump)
  End Sub


  Public Const PI_READ_ONLY_PROPERTIES As String = "ReadOnlyProperties"
  Public ReadOnly Property ReadOnlyProperties As List(Of String) Implements CalteNor.IContainReadonlyProperties.ReadOnlyProperties
    Get
      ' Nothing means that no list applies while the setting is on, which is different from an
      ' empty list where every column is editable.
      If My.Settings.Disable_Grid_Editing Then Return Nothing
      Dim result As New List(Of String)({})
      ' Any one of locked holes, an association with a blast or surveyed holes locks the six
      ' geometry columns. Name and OrderedIndex are never in the list.
      If AssociatedRingEntity.ContainsLockedHoles OrElse RingEntityAccessors.RingAssociatedWithBlast(AssociatedRingEntity) OrElse AssociatedRingEntity.ContainsSurveyedHoles Then
        result.AddRange({NameOf(Me.Azimuth),
                         NameOf(Me.Dump),
                         NameOf(Me.BurdenNext),
                         NameOf(Me.BurdenPrevious),
                         NameOf(Me.DistanceFromStartOfReferenceLine),
                         NameOf(Me.DistanceFromEndOfReferenceLine)})
      End If
      Return result
    End Get
  End Property

  Public Const PI_ORDERED_INDEX As String = "OrderedIndex"
  ''' <summary>
  ''' It has no grid event, so a change here is only reported to bindings.
  ''' </summary>
  Public Property OrderedIndex As Integer
    Get
      Return Me._orderedIndex
    End Get
    Set(value As Integer)
      If Me._orderedIndex = value Then Return
      Me._orderedIndex = value
      OnPropertyChanged(NameOf(OrderedIndex))
    End Set
  End Property
  Protected _orderedIndex As Integer

  Public Const PI_NAME As String = "Name"
  Public Property Name As String
    Get
      Return Me._name
    End Get
    Set(value As String)
      UpdateNameValue(value)
      ' Unlike the numeric setters, this passes the typed value rather than the stored field. The
      ' event fires even if UpdateNameValue returned early.
      RaiseEvent NameChangedInGrid(Me.AssociatedRingEntity, value)
    End Set
  End Property
  Protected _name As String
  Public Sub UpdateNameValue(value As String)
    ' String.Equals compares ordinally, and Nothing is not equal to "". A row built with Nothing
    ' in _name therefore notifies even when the first name set is empty.
    If String.Equals(value, Me._name) Then Return
    Me._name = value
    OnPropertyChanged(NameOf(Name))
  End Sub

  Public Const PI_AZIMUTH_ANGLE As String = "Azimuth"
  Public Property Azimuth As Double
    Get
      Return Me._azimuth
    End Get
    Set(value As Double)
      UpdateAzimuthValue(value)
      ' Example: with 45 stored, setting a value that DoubleEquals judges equal within 0.00001
      ' raises no PropertyChanged, yet AzimuthChangedInGrid still fires and carries 45, the stored
      ' value, not the typed one.
      RaiseEvent AzimuthChangedInGrid(Me.AssociatedRingEntity, Me._azimuth)
    End Set
  End Property
  Private _azimuth As Double
  Public Sub UpdateAzimuthValue(value As Double)
    ' The same tolerance check guards Dump, both burdens and both distances, so tiny round-trip
    ' differences from the grid never re-notify.
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._azimuth, 0.00001) Then Return
    Me._azimuth = value
    OnPropertyChanged(NameOf(Azimuth))
  End Sub

  Public Const PI_DUMP As String = "Dump"
  Public Property Dump As Double
    Get
      Return Me._dump
    End Get
    Set(value As Double)
      UpdateDumpValue(value)
      RaiseEvent DumpChangedInGrid(Me.AssociatedRingEntity, Me._dump)
    End Set
  End Property
  Private _dump As Double
  Public Sub UpdateDumpValue(value As Double)
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._dump, 0.00001) Then Return
    Me._dump = value
    OnPropertyChanged(NameOf(Dump))
  End Sub

  Public Const PI_BURDEN_PREVIOUS As String = "BurdenPrevious"
  Public Property BurdenPrevious As Double
    Get
      Return Me._burdenPrevious
    End Get
    Set(value As Double)
      UpdateBurdenPreviousValue(value)
      RaiseEvent BurdenPreviousValueChangedInGrid(Me.AssociatedRingEntity, Me._burdenPrevious)
    End Set
  End Property
  Private _burdenPrevious As Double
  ''' <summary>
  ''' The controller fills the burden values through this method and through UpdateBurdenNextValue.
  ''' The constructor and RefreshValues never set either burden.
  ''' </summary>
  Public Sub UpdateBurdenPreviousValue(value As Double)
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._burdenPrevious, 0.00001) Then Return
    Me._burdenPrevious = value
    OnPropertyChanged(NameOf(BurdenPrevious))
  End Sub

  Public Const PI_BURDEN_NEXT As String = "BurdenNext"
  Public Property BurdenNext As Double
    Get
      Return Me._burdenNext
    End Get
    Set(value As Double)
      UpdateBurdenNextValue(value)
      RaiseEvent BurdenNextValueChangedInGrid(Me.AssociatedRingEntity, Me._burdenNext)
    End Set
  End Property
  Private _burdenNext As Double
  Public Sub UpdateBurdenNextValue(value As Double)
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._burdenNext, 0.00001) Then Return
    Me._burdenNext = value
    OnPropertyChanged(NameOf(BurdenNext))
  End Sub

  Public Const PI_DISTANCE_START_REFERENCE_LINE As String = "DistanceFromStartOfReferenceLine"
  Public Property DistanceFromStartOfReferenceLine As Double
    Get
      Return Me._distanceFromStartOfReferenceLine
    End Get
    Set(value As Double)
      UpdateDistanceFromBeginningOfReferenceLine(value)
      RaiseEvent DistanceFromStartChangedInGrid(Me.AssociatedRingEntity, Me._distanceFromStartOfReferenceLine)
    End Set
  End Property
  ''' <summary>
  ''' Fills DistanceFromStartOfReferenceLine. Unlike the others, this method's name does not follow
  ''' the property's name.
  ''' </summary>
  Public Sub UpdateDistanceFromBeginningOfReferenceLine(value As Double)
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._distanceFromStartOfReferenceLine, 0.00001) Then Return
    Me._distanceFromStartOfReferenceLine = value
    OnPropertyChanged(NameOf(DistanceFromStartOfReferenceLine))
  End Sub
  Private _distanceFromStartOfReferenceLine As Double

  Public Const PI_DISTANCE_END_REFERENCE_LINE As String = "DistanceFromEndOfReferenceLine"
  Public Property DistanceFromEndOfReferenceLine As Double
    Get
      Return Me._distanceFromEndOfReferenceLine
    End Get
    Set(value As Double)
      UpdateDistanceFromEndOfReferenceLine(value)
      RaiseEvent DistanceFromEndChangedInGrid(Me.AssociatedRingEntity, Me._distanceFromEndOfReferenceLine)
    End Set
  End Property
  Public Sub UpdateDistanceFromEndOfReferenceLine(value As Double)
    If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._distanceFromEndOfReferenceLine, 0.00001) Then Return
    Me._distanceFromEndOfReferenceLine = value
    OnPropertyChanged(NameOf(DistanceFromEndOfReferenceLine))
  End Sub
  Private _distanceFromEndOfReferenceLine As Double

#End Region

#Region "Handlers"

  Private Sub OnRingChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

    ' The new name is read from the entity's Id, not from the ring sending the event. The ring's
    ' Id change only acts as the trigger.
    If e.PropertyName = NameOf(UUBase.Common.Core.Ring.Id) Then
      Me.UpdateNameValue(If(Me.AssociatedRingEntity Is Nothing, String.Empty, Me.AssociatedRingEntity.Id))
    End If

  End Sub

  ''' <summary>
  ''' The handler is removed from the old ring before the field is replaced. Otherwise the old ring
  ''' would keep calling OnRingChanged and keep this row alive. The name is not refreshed at the
  ''' swap itself.
  ''' </summary>
  Private Sub OnRingEntityChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

    If String.Equals(e.PropertyName, NameOf(RingEntity.Ring)) Then
      If Not Me._ringdot_ring Is Nothing Then RemoveHandler Me._ringdot_ring.PropertyChanged, AddressOf Me.OnRingChanged
      Me._ringdot_ring = Me.AssociatedRingEntity?.Ring
      If Not Me._ringdot_ring Is Nothing Then AddHandler Me._ringdot_ring.PropertyChanged, AddressOf Me.OnRingChanged
    End If

  End Sub

#End Region

#Region "Handlers Support"

  Public Sub RefreshValues()
    ' Runs only while grid editing is disabled. With editing enabled the call does nothing.
    If Not My.Settings.Disable_Grid_Editing Then Return
    UpdateNameValue(If(Me.AssociatedRingEntity Is Nothing, String.Empty, Me.AssociatedRingEntity.Id))

    ' With no entity, the numeric values become NaN. It refreshes name, azimuth, dump and both
    ' distances, but not the burdens or OrderedIndex.
    UpdateAzimuthValue(If(Me.AssociatedRingEntity Is Nothing, Double.NaN, Me.AssociatedRingEntity.Azimuth))
    UpdateDumpValue(If(Me.AssociatedRingEntity Is Nothing, Double.NaN, Me.AssociatedRingEntity.Dump))
    ' The distances are computed from the entity within its RingSet each time, rather than read
    ' from stored entity values.
    UpdateDistanceFromBeginningOfReferenceLine(If(Me.AssociatedRingEntity Is Nothing,
                                                  Double.NaN,
                                                  RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(Me.AssociatedRingEntity,
                                                                                                                 Me.AssociatedRingEntity.RingSet)))
    UpdateDistanceFromEndOfReferenceLine(If(Me.AssociatedRingEntity Is Nothing,
                                            Double.NaN,
                                            RingEntityCalculations.GetDistanceFromEndOfReferenceLine(Me.AssociatedRingEntity,
                                                                                                      Me.AssociatedRingEntity.RingSet)))
  End Sub

  ''' <summary>
  ''' ReadOnlyProperties is computed on each read and nothing else notifies for it. Callers must
  ''' call this after the lock, blast or survey state changes so that bindings read the list again.
  ''' </summary>
  Public Sub RefreshReadonly()
    OnPropertyChanged(NameOf(ReadOnlyProperties))
  End Sub

  ''' <summary>
  ''' Public so that outside code can raise notifications for any property name.
  ''' </summary>
  Public Sub OnPropertyChanged(str As String)
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
  End Sub

#End Region

End Class
