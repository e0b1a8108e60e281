' Holds project-wide settings: the mine, ore and host rock, the charge and borehole diameters, the
' ring-generation parameter objects, the naming conventions, the default drill, explosive and
' primer ids, and the active scenario. Each setter stores into a backing field and raises
' PropertyChanged only when the new value differs, though the test varies: reference identity,
' Equals, Double `=` or String.Equals. Changes to Mine, Ore and HostRock also clear _ProjectTree
' and call CreateTreeNodes before notifying. Switching ActiveScenario moves visibility and CAD
' content from the outgoing scenario to the incoming one through the shared _CADMeshes and
' _CADEntities collections.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Aegis.UIInterfaces
Imports UU_CAD
Imports UUBase.Common.DataStructures

Partial Public Class Project
    Implements INotifyPropertyChanged, ICloneable, IDisposable, IBinaryReportsCollection







    ''' <summary>
    ''' The setter assigns the field before clearing _ProjectTree and calling CreateTreeNodes. Any
    ''' read of Mine during the rebuild therefore sees the new value, and listeners are notified
    ''' only after the rebuild.
    ''' </summary>
    Public Property Mine As UUBase.Common.Core.Mine
        Get
            Return Me._mine
        End Get
        Set(value As UUBase.Common.Core.Mine)
            ' Mine is compared by reference, so an equal but distinct instance still clears
            ' _ProjectTree and raises both notifications.
            If Me._mine Is value Then Exit Property
            Me._mine = value

            Me._ProjectTree = Nothing
            CreateTreeNodes()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Mine"))
        End Set
    End Property

    Public Property Ore As UUBase.Common.Core.Rock
        Get
            Return Me._ore
        End Get
        Set(value As UUBase.Common.Core.Rock)
            ' A Nothing value skips the equality test. Clearing Ore therefore always resets
            ' _ProjectTree and raises both notifications, even when it is already Nothing.
            ' Other values are compared with Equals, not by reference as Mine is.
            If value IsNot Nothing Then
                If value.Equals(Me._ore) Then Return
            End If

            Me._ore = value
            ' Changing the ore clears _ProjectTree and rebuilds it before
            ' PropertyChanged. The diameters and ring parameters below do neither.
            Me._ProjectTree = Nothing
            CreateTreeNodes()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Ore"))

        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as Ore, written as an empty If branch. A Nothing value always gets
    ''' through, so setting HostRock to Nothing twice clears and rebuilds the tree twice and
    ''' notifies twice.
    ''' </summary>
    Public Property HostRock As UUBase.Common.Core.Rock
        Get
            Return Me._hostRock
        End Get
        Set(value As UUBase.Common.Core.Rock)
            If value IsNot Nothing AndAlso value.Equals(Me._hostRock) Then
            Else
                Me._hostRock = value
                Me._ProjectTree = Nothing
                CreateTreeNodes()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HostRock"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared with exact Double `=`. Since NaN = NaN is False, assigning NaN repeatedly raises
    ''' PropertyChanged every time, while 0.0 and -0.0 count as equal and raise nothing. No relation
    ''' to BoreholeDiameter is enforced: a charge diameter larger than the borehole is stored as
    ''' given.
    ''' </summary>
    Public Property ChargeDiameter As Double
        Get
            Return Me._chargeDiameter
        End Get
        Set(value As Double)
            If Me._chargeDiameter = value Then
            Else
                Me._chargeDiameter = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ChargeDiameter"))
            End If
        End Set
    End Property

    Public Property BoreholeDiameter As Double
        Get
            Return Me._boreholeDiameter
        End Get
        Set(value As Double)
            ' Uses the same exact Double test as ChargeDiameter. Like the other diameter setter,
            ' it leaves _ProjectTree untouched.
            If Me._boreholeDiameter = value Then Exit Property
            Me._boreholeDiameter = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BoreholeDiameter"))
        End Set
    End Property

    Public Property StopeLayoutParameters As UUBase.RingGeneration.StopeLayoutParameters
        Get
            Return Me._stopeLayoutParameters
        End Get
        Set(value As UUBase.RingGeneration.StopeLayoutParameters)
            ' This and the following parameter setters compare by reference only. Editing the
            ' current object in place and assigning that same instance back raises no
            ' notification. Nothing is accepted and stored like any other value.
            If Me._stopeLayoutParameters Is value Then Exit Property
            Me._stopeLayoutParameters = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StopeLayoutParameters"))
        End Set
    End Property

    Public Property DrillingParameters As UUBase.RingGeneration.DrillingParameters
        Get
            Return Me._drillingParameters
        End Get
        Set(value As UUBase.RingGeneration.DrillingParameters)
            If Me._drillingParameters Is value Then Exit Property
            Me._drillingParameters = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DrillingParameters"))
        End Set
    End Property

    Public Property LoadingParameters As UUBase.RingGeneration.LoadingParameters
        Get
            Return Me._loadingParameters
        End Get
        Set(value As UUBase.RingGeneration.LoadingParameters)
            If Me._loadingParameters Is value Then Exit Property
            Me._loadingParameters = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LoadingParameters"))
        End Set
    End Property

    Public Property PrimingParameters As UUBase.RingGeneration.PrimingParameters
        Get
            Return Me._primingParameters
        End Get
        Set(value As UUBase.RingGeneration.PrimingParameters)
            If Me._primingParameters Is value Then Exit Property
            Me._primingParameters = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PrimingParameters"))
        End Set
    End Property

    Public Property TimingParameters As UUBase.RingGeneration.TimingParameters
        Get
            Return Me._timingParameters
        End Get
        Set(value As UUBase.RingGeneration.TimingParameters)
            If Me._timingParameters Is value Then Exit Property
            Me._timingParameters = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TimingParameters"))


        End Set
    End Property

    Public Property SequencingParameters As UUBase.RingGeneration.SequencingParameters
        Get
            Return Me._sequencingParameters
        End Get
        Set(value As UUBase.RingGeneration.SequencingParameters)
            If Me._sequencingParameters Is value Then Exit Property
            Me._sequencingParameters = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SequencingParameters"))
        End Set
    End Property

    Public Property DefaultStopeOutline As AegisMesh
        Get
            Return Me._defaultStopeOutline
        End Get
        Set(value As AegisMesh)
            ' The outline is only stored and announced. This setter does not add it to or remove
            ' it from _CADMeshes.
            If Me._defaultStopeOutline Is value Then Exit Property
            Me._defaultStopeOutline = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DefaultStopeOutline"))
        End Set
    End Property

    Public Property ActiveScenario As Scenario
        Get
            Return Me._ActiveScenario
        End Get
        Set
            ' The outgoing scenario is torn down before the field changes, so the cleanup below
            ' still reads the old scenario's ring sets, blasts and evaluation. The incoming
            ' scenario is set up only after the assignment.
            If Me._ActiveScenario Is Value Then Exit Property
            If Me._ActiveScenario IsNot Nothing Then
                For Each currentRingSet As RingSet In Me._ActiveScenario.RingSets
                    ' Every ring set must have a non-Nothing ReferenceLine here, because it is
                    ' dereferenced without a check.
                    currentRingSet.Visible = False
                    currentRingSet.ReferenceLine.Visible = False
                Next
                For Each currentBlast As Blast In Me._ActiveScenario.Blasts
                    If currentBlast.BreakMesh IsNot Nothing Then Me._CADMeshes.Remove(currentBlast.BreakMesh)
                Next
                ' Only the field that belongs to the old scenario's current ActiveBlast is
                ' removed. If ActiveBlast changed while this scenario was active, this setter does
                ' not track that change.
                If Me._ActiveScenario.ActiveBlast IsNot Nothing AndAlso Me._ActiveScenario.ActiveBlast.Field IsNot Nothing Then
                    ' Only the active blast's field goes into _CADEntities. Fields of the other
                    ' blasts are never added here.
                    Me._CADEntities.Remove(Me._ActiveScenario.ActiveBlast.Field)
                End If
                If Me._ActiveScenario.BlockModelEvaluation IsNot Nothing Then

                    ' Block model meshes are detached through the evaluation's own method rather
                    ' than through _CADMeshes directly.
                    Me._ActiveScenario.BlockModelEvaluation.RemoveMeshesFromCADView()
                End If
            End If

            Me._ActiveScenario = Value

            ' When the new value is Nothing, only the teardown runs. The notification is still
            ' raised, leaving no scenario shown.
            If Me._ActiveScenario IsNot Nothing Then
                For Each currentRingSet As RingSet In Me._ActiveScenario.RingSets
                    currentRingSet.Visible = True
                    currentRingSet.ReferenceLine.Visible = True
                Next

                If Me._ActiveScenario.BlockModelEvaluation IsNot Nothing Then
                    Me._ActiveScenario.BlockModelEvaluation.AddMeshesToCADView()
                End If
                ' If the old and new scenarios share a break mesh, it was removed above and is
                ' added back here. The Contains test also skips meshes that are already present.
                For Each currentBlast As Blast In Me._ActiveScenario.Blasts
                    ' The Contains check keeps a break mesh from being added twice when it is
                    ' already in _CADMeshes.
                    If currentBlast.BreakMesh Is Nothing OrElse Me._CADMeshes.Contains(currentBlast.BreakMesh) Then Continue For
                    Me._CADMeshes.Add(currentBlast.BreakMesh)
                Next
                If Me._ActiveScenario.ActiveBlast IsNot Nothing AndAlso Me._ActiveScenario.ActiveBlast.Field IsNot Nothing Then
                    Me._CADEntities.Add(Me._ActiveScenario.ActiveBlast.Field)
                End If
            End If

            ' Raised last, after both CAD collections and all ring-set visibility flags reflect
            ' the new scenario, so listeners observe a consistent view.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ActiveScenario"))
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so callers change the collection's contents, not the instance. ActiveScenario is
    ''' not checked against this collection.
    ''' </summary>
    Public ReadOnly Property Scenarios As ObservableCollectionWithElementPropertyChanged(Of Scenario)
        Get
            Return Me._scenarios
        End Get
    End Property

    ''' <summary>
    ''' Numbering convention for dictating drill hole name and explosive charge name
    ''' </summary>
    Public Property HoleNamingConvention As UUBase.Common.Names.SequentialNamingConvention
        Get
            Return Me._holeNamingConvention
        End Get
        Set(value As UUBase.Common.Names.SequentialNamingConvention)
            ' Raises the event through OnPropertyChanged with NameOf, unlike most setters here,
            ' which build the event args from string literals. The name therefore follows any
            ' rename of the property.
            If Me._holeNamingConvention Is value Then Exit Property
            Me._holeNamingConvention = value
            OnPropertyChanged(NameOf(HoleNamingConvention))
        End Set
    End Property

    Public Property RingNamingConvention As UUBase.Common.Names.RingNamingConvention
        Get
            Return Me._ringNamingConvention
        End Get
        Set(value As UUBase.Common.Names.RingNamingConvention)
            ' Compared by reference, so changing the current convention in place and reassigning
            ' it raises nothing.
            If Me._ringNamingConvention Is value Then Exit Property
            Me._ringNamingConvention = value

            OnPropertyChanged(NameOf(RingNamingConvention))


        End Set
    End Property

    Public ReadOnly Property BinaryReports As ObservableCollection(Of BinaryReport) _
        Implements IBinaryReportsCollection.BinaryReports
        Get
            ' The same collection instance serves both the class member and the
            ' IBinaryReportsCollection member, so changes made through either are visible through
            ' the other.
            Return Me._BinaryReports
        End Get
    End Property

    Public Property DefaultDrillId As String
        Get
            Return Me._defaultDrillId
        End Get
        Set(value As String)
            ' String.Equals here is case-sensitive and ordinal. Changing "abc" to "ABC" raises a
            ' notification, while two Nothing values count as equal and raise none.
            If String.Equals(Me._defaultDrillId, value) Then Exit Property
            Me._defaultDrillId = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DefaultDrillId"))
        End Set
    End Property

    Public Property DefaultExplosiveId As String
        Get
            Return Me._defaultExplosiveId
        End Get
        Set(value As String)
            ' Uses the same case-sensitive comparison as DefaultDrillId. The id is not checked
            ' against any catalogue here.
            If String.Equals(Me._defaultExplosiveId, value) Then Exit Property
            Me._defaultExplosiveId = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DefaultExplosiveId"))
        End Set
    End Property

    Public Property DefaultPrimerId As String
        Get
            Return Me._defaultPrimerId
        End Get
        Set(value As String)
            ' Uses the same comparison rule as the other default ids, and any string, including
            ' Nothing, is stored as given.
            If String.Equals(Me._defaultPrimerId, value) Then Exit Property
            Me._defaultPrimerId = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DefaultPrimerId"))
        End Set
    End Property


End Class
