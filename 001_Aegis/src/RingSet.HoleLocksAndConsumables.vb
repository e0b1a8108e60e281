' Exposes the ring set's editable settings, its hole lock-state queries and its consumable totals,
' which are summed from the ring entities. Most setters compare against the stored value and raise
' PropertyChanged only when it changes. The ReferenceLine setter first checks that every ring
' plane meets the new path. Only then does it store the path and recompute each entity's
' reference-line parameter. The explosive, primer and detonator totals are built on first read and
' then kept in their fields while non-Nothing. The detonator-and-leg-length totals are rebuilt on
' every read.
Imports System.ComponentModel
Imports Aegis.UIInterfaces
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.RingGeneration

Partial Public Class RingSet
    Implements ICoreEntity, INotifyPropertyChanged, ICloneable, IExportable, IBinaryReportsCollection

#Region "Properties"

#Region "RingSetProperties"

    ''' <summary>
    ''' False only while the ReferenceLine setter is rewriting each entity's parameter, and True
    ''' again once that loop finishes.
    ''' </summary>
    Private _parametersInitialized As Boolean
#End Region

    ''' <summary>
    ''' Keeps track whether the gen data has been added (i.e. query run)
    ''' </summary>

    ''' <summary>
    ''' Drill on which the ring set is being drilled
    ''' </summary>

    Private _massByExplosive As Dictionary(Of Explosive, Double)
    ''' <summary>
    ''' Cached sums keyed by primer and by detonator; each is filled by its property getter the
    ''' first time it is read while the field is Nothing.
    ''' </summary>
    Private _countByPrimer As Dictionary(Of Primer, Integer)
    Private _countByDetonator As Dictionary(Of Detonator, Integer)
    ''' <summary>
    ''' Keyed by detonator together with leg length, so one detonator used at two leg lengths gives
    ''' two separate entries.
    ''' </summary>
    Private _countByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer)

    ''' <summary>
    ''' Collection of RingEntities (Rings + holes)
    ''' </summary>

#End Region

#Region "PropertyImplementations"

    ''' <summary>
    ''' Priming parameters for autocharge
    ''' </summary>
    Public Property PrimingParameters As PrimingParameters
        Get
            Return _primingParameters
        End Get
        Set(value As PrimingParameters)
            ' This is a reference comparison, so a distinct but equivalent parameters object still
            ' replaces the field and raises the event.
            If _primingParameters IsNot value Then
                _primingParameters = value
                OnPropertyChanged(NameOf(PrimingParameters))
            End If
        End Set
    End Property

    Public Property ReferenceLine As AegisPath
        Get
            Return _referenceLine
        End Get
        Set(value As AegisPath)
            ' If the set is not Editable, or the same instance is assigned, the assignment is
            ' silently ignored and no exception is thrown.
            If Editable AndAlso _referenceLine IsNot value Then
                ' first update parameters along path
                Dim paramAlongPath As Double
                ' The validation pass runs before any field is touched, so a throw leaves the
                ' previous reference line and all entity parameters unchanged.
                For Each re In _ringEntities
                    ' Entities without a ring or plane are skipped here because they have no plane
                    ' to intersect.
                    If re Is Nothing OrElse re.Ring Is Nothing OrElse re.Ring.plane Is Nothing Then
                        Continue For
                    End If

                    paramAlongPath = Intersections.IntersectionComponentPlanePath(value, re.Ring.plane)
                    ' This allows 0.01 of slack beyond each end of the path. For example, with a
                    ' path length of 50, a parameter of -0.005 is accepted but 50.02 throws.
                    If paramAlongPath < -0.01 OrElse paramAlongPath > value.length + 0.01 Then
                        Throw New Exception("Shifting or rotation of ring set should not create rings that do not intersect the reference line.")
                    End If
                Next
                _referenceLine = value
                _parametersInitialized = False
                ' then update the ReferenceLineParameters
                For Each re In _ringEntities
                    If re IsNot Nothing AndAlso re.Ring IsNot Nothing Then
                        ' The parameter is taken from the newly stored path, and each entity is
                        ' told its geometry changed so it can react to the new value.
                        re.ReferenceLineParameter = _referenceLine.intersectionParameter(re.Ring.plane)
                        re.notifyGeometryChange()
                    End If
                Next

                ' The drill placement module is cleared once the parameters have changed, so no
                ' module set up before the change is kept.
                _drillPlacementModule = Nothing

                _parametersInitialized = True

                OnPropertyChanged(NameOf(ReferenceLine))
            End If
        End Set
    End Property

    Public ReadOnly Property Drill As DrillRig
        Get
            Return _drillRig
        End Get
    End Property

    Public Property StopeOutline As AegisMesh
        Get
            Return _stopeOutline
        End Get
        Set(value As AegisMesh)
            ' This also uses a reference comparison. The event is raised directly with a literal
            ' property name rather than through OnPropertyChanged.
            If Not _stopeOutline Is value Then
                _stopeOutline = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StopeOutline"))
            End If
        End Set
    End Property

    Public ReadOnly Property ContainsLockedHoles As Boolean
        Get
            ' Returns False when the set has no holes.
            Return GetAllHoles().Any(Function(x) x.Locked)
        End Get
    End Property

    Public ReadOnly Property AllHolesCanBeUnlocked As Boolean
        Get
            ' Returns False for a set with no entities. If entities exist but hold no holes, the
            ' check below finds no hole that blocks unlocking and returns True.
            If Not RingEntities.Any() Then
                Return False
            End If

            Return Not GetAllHoles().Any(Function(x) Not x.CanBeUnlocked)
        End Get
    End Property

    Public ReadOnly Property ContainsHolesThatCanBeUnlocked As Boolean
        Get
            Return GetAllHoles().Any(Function(x) x.CanBeUnlocked)
        End Get
    End Property

    Public ReadOnly Property AllHolesAreLocked As Boolean
        Get
            Dim holes As List(Of Hole) = GetAllHoles()
            ' The explicit empty check stops an empty hole list from counting as all locked.
            If holes.Any() Then
                Return Not holes.Any(Function(x) Not x.Locked)
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property AllRingsContainLockedHoles As Boolean
        Get
            ' Nothing and an empty collection both give False.
            If RingEntities Is Nothing Then
                Return False
            End If
            If Not RingEntities.Any() Then
                Return False
            End If
            ' Counts the entities that report locked holes. For example, 3 of 4 entities gives
            ' False, and 4 of 4 gives True.
            Return (RingEntities.Where(Function(x) x.ContainsLockedHoles).Count = RingEntities.Count)
        End Get
    End Property

    Public Sub ManuallyUpdateHoleLocked(value As Boolean)
        ' Pushes the value to every entity. No change notification is raised from here.
        For Each entity As RingEntity In RingEntities
            entity.ManuallyUpdateHoleLocked(value)
        Next
    End Sub

    Public Sub OnLockedUpdated()
        ' Only AllRingsContainLockedHoles is announced. The other lock-state properties raise
        ' nothing through this method.
        OnPropertyChanged(NameOf(AllRingsContainLockedHoles))
    End Sub

    ''' <summary>
    ''' Keeps track whether the gen data has been added (i.e. query run)
    ''' </summary>
    Public Property SurveyedHoleInformation As List(Of SurveyedHoleData)
        Get
            Return _surveyedHoleData
        End Get
        Set(value As List(Of SurveyedHoleData))
            ' Assigning Nothing is ignored and the previous list is kept. No change notification
            ' is raised in either case.
            If value IsNot Nothing Then
                _surveyedHoleData = value
            End If
        End Set
    End Property

    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            ' The shared String.Equals accepts Nothing on either side. Nothing and an empty string
            ' count as different, so switching between them raises the event.
            If Not String.Equals(_comments, value) Then
                _comments = value
                OnPropertyChanged(NameOf(Comments))
            End If
        End Set
    End Property

    Public Property RingNamingConvention As RingNamingConvention
        Get
            Return _ringNamingConvention
        End Get
        Set(value As RingNamingConvention)
            ' Assigning the same instance returns early with no event.
            If _ringNamingConvention Is value Then
                Return
            End If
            _ringNamingConvention = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(RingNamingConvention)))
        End Set
    End Property

    Public Property HoleNamingConvention As SequentialNamingConvention
        Get
            Return _holeNamingConventions
        End Get
        Set(value As SequentialNamingConvention)
            If _holeNamingConventions IsNot value Then
                _holeNamingConventions = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(HoleNamingConvention)))
            End If
        End Set
    End Property

    'Manual Toe/Collar spacing properties for Precondition Drills
    Public ReadOnly Property UseManualToeAndCollarSpacing As Boolean
        Get
            ' These manual toe and collar values have no setter in this class part. They only
            ' report the stored fields.
            Return _manualToeAndCollarSpacing
        End Get
    End Property

    Public ReadOnly Property ManualToeSpacing As Double
        Get
            Return _manualToeSpacing
        End Get
    End Property

    Public ReadOnly Property ManualCollarSpacing As Double
        Get
            Return _manualCollarSpacing
        End Get
    End Property

    Public Property UseManualChargeSpacing As Boolean
        Get
            Return _useManualChargeSpacing
        End Get
        Set(value As Boolean)
            ' The Double spacings below are compared with exact equality, so any tiny difference
            ' counts as a change and raises the event.
            If Not _useManualChargeSpacing = value Then
                _useManualChargeSpacing = value
                OnPropertyChanged(NameOf(UseManualChargeSpacing))
            End If
        End Set
    End Property

    Public Property ManualChargeToeSpacing As Double
        Get
            Return _manualChargeToeSpacing
        End Get
        Set(value As Double)
            If Not _manualChargeToeSpacing = value Then
                _manualChargeToeSpacing = value
                OnPropertyChanged(NameOf(ManualChargeToeSpacing))
            End If
        End Set
    End Property

    Public Property ManualChargeCollarSpacing As Double
        Get
            Return _manualChargeCollarSpacing
        End Get
        Set(value As Double)
            If Not _manualChargeCollarSpacing = value Then
                _manualChargeCollarSpacing = value
                OnPropertyChanged(NameOf(ManualChargeCollarSpacing))
            End If
        End Set
    End Property

    Public ReadOnly Property MassByExplosive As Dictionary(Of Explosive, Double)
        Get
            ' The totals are built once from every entity's own MassByExplosive, adding values
            ' that share a key. For example, entity A with 120 of an explosive and entity B with
            ' 80 of it give 200. Later reads return the same dictionary instance without
            ' recomputing.
            If _massByExplosive Is Nothing Then
                _massByExplosive = New Dictionary(Of Explosive, Double)
                For Each entity As RingEntity In Me._ringEntities
                    For Each explosiveAndMass In entity.MassByExplosive
                        If Not _massByExplosive.ContainsKey(explosiveAndMass.Key) Then
                            _massByExplosive.Add(explosiveAndMass.Key, explosiveAndMass.Value)
                        Else
                            ' The += writes into the cached dictionary itself, so callers hold a
                            ' reference to the live totals.
                            _massByExplosive(explosiveAndMass.Key) += explosiveAndMass.Value
                        End If
                    Next
                Next
            End If
            Return _massByExplosive
        End Get
    End Property

    Public ReadOnly Property CountByPrimer As Dictionary(Of Primer, Integer)
        Get
            ' Follows the same build-once summing as MassByExplosive, using integer counts per
            ' primer.
            If _countByPrimer Is Nothing Then
                _countByPrimer = New Dictionary(Of Primer, Integer)
                For Each entity As RingEntity In Me._ringEntities
                    For Each primerAndCount In entity.CountByPrimer
                        If Not _countByPrimer.ContainsKey(primerAndCount.Key) Then
                            _countByPrimer.Add(primerAndCount.Key, primerAndCount.Value)
                        Else
                            _countByPrimer(primerAndCount.Key) += primerAndCount.Value
                        End If
                    Next
                Next
            End If
            Return _countByPrimer
        End Get
    End Property

    Public ReadOnly Property CountByDetonator As Dictionary(Of Detonator, Integer)
        Get
            ' Follows the same build-once summing, per detonator. Counts for one detonator at
            ' different leg lengths are merged into a single total here.
            If _countByDetonator Is Nothing Then
                _countByDetonator = New Dictionary(Of Detonator, Integer)
                For Each entity As RingEntity In Me._ringEntities
                    For Each detonatorandCount In entity.CountByDetonator
                        If Not _countByDetonator.ContainsKey(detonatorandCount.Key) Then
                            _countByDetonator.Add(detonatorandCount.Key, detonatorandCount.Value)
                        Else
                            _countByDetonator(detonatorandCount.Key) += detonatorandCount.Value
                        End If
                    Next
                Next
            End If
            Return _countByDetonator
        End Get
    End Property

    Public ReadOnly Property CountByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Get
            ' Unlike the other totals, this getter always builds a fresh dictionary and overwrites
            ' the field. Each read therefore reflects the entities' current counts, and an earlier
            ' returned instance is not updated.
            _countByDetonatorAndLegLength = New Dictionary(Of Tuple(Of Detonator, Double), Integer)
            For Each entity As RingEntity In Me._ringEntities
                For Each details In entity.CountByDetonatorAndLegLength
                    ' The tuple keys compare by their component values, so the same detonator and
                    ' leg length from different entities merge into one entry.
                    If Not _countByDetonatorAndLegLength.ContainsKey(details.Key) Then
                        _countByDetonatorAndLegLength.Add(details.Key, details.Value)
                    Else
                        _countByDetonatorAndLegLength(details.Key) += details.Value
                    End If
                Next
            Next
            Return _countByDetonatorAndLegLength
        End Get
    End Property

#End Region

End Class
