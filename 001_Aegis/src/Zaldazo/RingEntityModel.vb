' Holds a bindable set of summary figures for one RingEntity: counts of holes, charges, pivots and
' primers, drilled and loaded lengths, explosive mass and stemming volume, each split into the
' ring's own value, its slot's value and their sum. The constructor assigns the entity through the
' private RingEntity setter, which calls Refresh. Refresh recomputes every figure from
' RingEntityCalculations and the ring's own Calculate methods, stores them in backing fields, then
' raises a single PropertyChanged. The figures are snapshots and change only when Refresh runs
' again.
Imports Aegis
Imports System.ComponentModel
Imports UUBase.Common.Core

Namespace Global.Zaldazo
	Public Class RingEntityModel
	  Implements INotifyPropertyChanged

	  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Setting runs Refresh so the figures follow the entity; the setter is private, so outside
    ''' code can only update the figures by calling Refresh.
    ''' </summary>
    Public Property RingEntity As RingEntity
      Get
        Return _ringEntity
      End Get
      Private Set
        ' Assigning the same reference again returns without recomputing or raising
        ' PropertyChanged.
        If value Is _ringEntity Then Return
        _ringEntity = value
        Refresh()
      End Set
    End Property
    Private _ringEntity As RingEntity

    ''' <summary>The summary figures of the ring entity.</summary>
    Public Sub New(ringEntity As RingEntity)
      ' Goes through the property so Refresh runs; passing Nothing matches the initially empty
      ' field, so the setter returns early and every figure stays at its default 0 with no event
      ' raised.
      Me.RingEntity = ringEntity
    End Sub

    ''' <summary>
    ''' Read-only auto-properties like this one get a backing field named with a leading underscore
    ''' (_HoleCount), which Refresh writes directly; each PI_ constant beside a property holds that
    ''' property's name as a string.
    ''' </summary>
    Public ReadOnly Property HoleCount As Integer

    Public Const PI_HOLE_COUNT As String = "HoleCount"
    Public ReadOnly Property SlotHoleCount As Integer

    Public Const PI_SLOT_HOLE_COUNT As String = "SlotHoleCount"
    Public ReadOnly Property TotalHoleCount As Integer

    Public Const PI_TOTAL_HOLE_COUNT As String = "TotalHoleCount"
    Public ReadOnly Property ChargeCount As Integer

    Public Const PI_CHARGE_COUNT As String = "ChargeCount"
    Public ReadOnly Property SlotChargeCount As Integer

    Public Const PI_SLOT_CHARGE_COUNT As String = "SlotChargeCount"
    Public ReadOnly Property TotalChargeCount As Integer

    Public Const PI_TOTAL_CHARGE_COUNT As String = "TotalChargeCount"
    Public ReadOnly Property PivotCount As Integer

    Public Const PI_PIVOT_COUNT As String = "PivotCount"
    Public ReadOnly Property SlotPivotCount As Integer

    Public Const PI_SLOT_PIVOT_COUNT As String = "SlotPivotCount"
    Public ReadOnly Property TotalPivotCount As Integer

    Public Const PI_TOTAL_PIVOT_COUNT As String = "TotalPivotCount"
    Public ReadOnly Property PrimerCount As Integer

    Public Const PI_PRIMER_COUNT As String = "PrimerCount"
    Public ReadOnly Property SlotPrimerCount As Integer

    Public Const PI_SLOT_PRIMER_COUNT As String = "SlotPrimerCount"
    Public ReadOnly Property TotalPrimerCount As Integer

    Public Const PI_TOTAL_PRIMER_COUNT As String = "TotalPrimerCount"
    Public ReadOnly Property SurveyedHoleCount As Integer

    Public Const PI_SURVEYED_HOLE_COUNT As String = "SurveyedHoleCount"
    Public ReadOnly Property BreakthroughHoleCount As Integer

    Public Const PI_BREAKTHROUGH_HOLE_COUNT As String = "BreakthroughHoleCount"
    Public ReadOnly Property LengthDrilled As Double

    Public Const PI_LENGTH_DRILLED As String = "LengthDrilled"
    Public ReadOnly Property SlotLengthDrilled As Double

    Public Const PI_SLOT_LENGTH_DRILLED As String = "SlotLengthDrilled"
    Public ReadOnly Property TotalLengthDrilled As Double

    Public Const PI_TOTAL_LENGTH_DRILLED As String = "TotalLengthDrilled"
    Public ReadOnly Property LengthLoaded As Double

    Public Const PI_LENGTH_LOADED As String = "LengthLoaded"
    Public ReadOnly Property SlotLengthLoaded As Double

    Public Const PI_SLOT_LENGTH_LOADED As String = "SlotLengthLoaded"
    Public ReadOnly Property TotalLengthLoaded As Double

    Public Const PI_TOTAL_LENGTH_LOADED As String = "TotalLengthLoaded"
    ''' <summary>
    ''' The three mass figures use explicitly declared fields (_MOLE, _MOLSE, _TMOLE) instead of
    ''' auto-property backing fields, but Refresh sets them the same way.
    ''' </summary>
    Public ReadOnly Property MassOfLoadedExplosive As Double
      Get
        Return _MOLE
      End Get
    End Property

    Public Const PI_MASS As String = "MassOfLoadedExplosive"
    Private _MOLE As Double
    Public ReadOnly Property MassOfLoadedSlotExplosive As Double
      Get
        Return _MOLSE
      End Get
    End Property

    Public Const PI_SLOT_MASS As String = "MassOfLoadedSlotExplosive"
    Private _MOLSE As Double
    Public ReadOnly Property TotalMassOfLoadedExplosive As Double
      Get
        Return _TMOLE
      End Get
    End Property

    Public Const PI_TOTAL_MASS As String = "TotalMassOfLoadedExplosive"
    Private _TMOLE As Double
    Public ReadOnly Property StemmingVolume As Double

    Public Const PI_STEMMING_VOLUME As String = "StemmingVolume"
    Public ReadOnly Property SlotStemmingVolume As Double

    Public Const PI_SLOT_STEMMING_VOLUME As String = "SlotStemmingVolume"
    Public ReadOnly Property TotalStemmingVolume As Double

    Public Const PI_TOTAL_STEMMING_VOLUME As String = "TotalStemmingVolume"

    Public Sub Refresh()
      ' When this check fails, Refresh returns before touching any field and raises no event, so
      ' the figures keep whatever values they last had.
      If Not k.agb.awqb(7980) Then Return

      ' With no entity every figure is reset to zero, and the event at the end still fires so
      ' bound views show the zeros.
      If _ringEntity Is Nothing Then
        _PivotCount = 0
        _SlotPivotCount = 0
        _TotalPivotCount = 0

        _PrimerCount = 0
        _SlotPrimerCount = 0
        _TotalPrimerCount = 0

        _HoleCount = 0
        _SlotHoleCount = 0
        _TotalHoleCount = 0

        _ChargeCount = 0
        _SlotChargeCount = 0
        _TotalChargeCount = 0

        _SurveyedHoleCount = 0
        _BreakthroughHoleCount = 0

        _LengthDrilled = 0
        _SlotLengthDrilled = 0
        _TotalLengthDrilled = 0

        _LengthLoaded = 0
        _SlotLengthLoaded = 0
        _TotalLengthLoaded = 0

        _MOLE = 0
        _MOLSE = 0
        _TMOLE = 0

        _StemmingVolume = 0
        _SlotStemmingVolume = 0
        _TotalStemmingVolume = 0
      Else
        _HoleCount = RingEntityCalculations.GetHoleCount(_ringEntity)
        _SlotHoleCount = RingEntityCalculations.GetSlotHoleCount(_ringEntity)
        ' Each total is the plain sum of the ring and slot figures; for example, 12 holes plus 3
        ' slot holes gives 15.
        _TotalHoleCount = _HoleCount + _SlotHoleCount

        _ChargeCount = RingEntityCalculations.GetChargeCount(_ringEntity)
        _SlotChargeCount = RingEntityCalculations.GetSlotChargeCount(_ringEntity)
        _TotalChargeCount = _ChargeCount + _SlotChargeCount

        _PivotCount = RingEntityCalculations.GetPivotCount(_ringEntity)
        ' Counted here rather than through RingEntityCalculations; it is 0 when the entity has no
        ' Ring or the Ring has no Slot, otherwise the number of the slot's pivot points.
        _SlotPivotCount = If(_ringEntity?.Ring?.Slot Is Nothing, 0, _ringEntity.Ring.Slot.PivotPoints.Count)
        _TotalPivotCount = _PivotCount + _SlotPivotCount

        _PrimerCount = RingEntityCalculations.GetPrimerCount(_ringEntity)
        _SlotPrimerCount = RingEntityCalculations.GetSlotPrimerCount(_ringEntity)
        _TotalPrimerCount = _PrimerCount + _SlotPrimerCount

        _SurveyedHoleCount = RingEntityCalculations.GetSurveyedHoleCount(_ringEntity)
        ' These two figures have no slot part and no total.
        _BreakthroughHoleCount = RingEntityCalculations.GetBreakthroughCount(_ringEntity)

        ' CalculateLengthDrilledInHoles is called only when the ring has at least one hole; an
        ' empty hole list gives 0.
        _LengthDrilled = If(_ringEntity Is Nothing, 0,
                        If(_ringEntity.Ring Is Nothing, 0,
                        If(_ringEntity.Ring.Holes.Any(), _ringEntity.Ring.CalculateLengthDrilledInHoles, 0)))
        ' Slot figures come from calculations on the slot's Holes collection and fall back to 0
        ' when Ring or Slot is Nothing.
        _SlotLengthDrilled = If(_ringEntity Is Nothing, 0,
                              If(_ringEntity.Ring Is Nothing, 0,
                              If(_ringEntity.Ring.Slot Is Nothing, 0, _ringEntity.Ring.Slot.Holes.CalculateLengthDrilled)))
        _TotalLengthDrilled = _LengthDrilled + _SlotLengthDrilled

        ' Unlike the drilled length, the loaded length is taken from the ring without first
        ' checking that it has holes.
        _LengthLoaded = If(_ringEntity Is Nothing, 0,
                        If(_ringEntity.Ring Is Nothing, 0,
                        _ringEntity.Ring.CalculateTotalChargeLength))
        _SlotLengthLoaded = If(_ringEntity Is Nothing, 0,
                              If(_ringEntity.Ring Is Nothing, 0,
                              If(_ringEntity.Ring.Slot Is Nothing, 0, _ringEntity.Ring.Slot.Holes.CalculateTotalChargeLength)))
        _TotalLengthLoaded = _LengthLoaded + _SlotLengthLoaded

        _MOLE = If(_ringEntity Is Nothing, 0,
                 If(_ringEntity.Ring Is Nothing, 0,
                 _ringEntity.Ring.CalculateMassOfExplosives))
        _MOLSE = If(_ringEntity Is Nothing, 0,
                              If(_ringEntity.Ring Is Nothing, 0,
                              If(_ringEntity.Ring.Slot Is Nothing, 0, _ringEntity.Ring.Slot.Holes.CalculateMassOfExplosives)))
        _TMOLE = _MOLE + _MOLSE

        _StemmingVolume = If(_ringEntity Is Nothing, 0,
                          If(_ringEntity.Ring Is Nothing, 0,
                          _ringEntity.Ring.CalculateStemmingVolume))
        _SlotStemmingVolume = If(_ringEntity Is Nothing, 0,
                              If(_ringEntity.Ring Is Nothing, 0,
                              If(_ringEntity.Ring.Slot Is Nothing, 0, _ringEntity.Ring.Slot.Holes.CalculateStemmingVolume)))
        _TotalStemmingVolume = _StemmingVolume + _SlotStemmingVolume
      End If

      ' An empty property name tells INotifyPropertyChanged listeners that every property may have
      ' changed, so one event covers all the figures instead of one per PI_ name.
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))

    End Sub
  End Class
End Namespace
