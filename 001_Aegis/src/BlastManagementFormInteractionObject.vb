Imports System.Collections.ObjectModel
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

''' <summary>
''' What the blast management window and its views share: the scenario, ring set and ring being
''' worked on, the holes selected in the views (their charges are the selected charges) and the
''' selected blast. Every change to the blasts goes through its command, so it can be undone and
''' redone here.
''' </summary>
Public Class BlastManagementFormInteractionObject
    Inherits UndoRedoInteractionObject

    Public Event ActiveRingsetChanged(sender As Object)
    Public Event ActiveRingChanged(sender As Object)
    Public Event SelectedBlastChanged(sender As Object)
    Public Event RefreshRequested(sender As Object)

    Private ReadOnly _project As Project
    Private _scenario As Scenario
    Private _ringSet As RingSet
    Private _ring As RingEntity
    Private _selectedBlast As Blast
    Private _selectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)

    ''' <summary>The blasts of the project's active scenario, on its active ring set.</summary>
    Public Sub New(project As Project)
        _project = project
        _scenario = project?.ActiveScenario
        _ringSet = _scenario?.ActiveRingSet
        _selectedBlast = _scenario?.ActiveBlast
    End Sub

#Region "What is worked on"
    Public ReadOnly Property ActiveProject As Project
        Get
            Return _project
        End Get
    End Property

    ''' <summary>Another scenario starts on its own active ring set, with no ring and no blast selected.</summary>
    Public Property ActiveScenario As Scenario
        Get
            Return _scenario
        End Get
        Set(value As Scenario)
            If value Is _scenario Then Return
            _scenario = value
            SelectedBlast = Nothing
            ActiveRingset = _scenario?.ActiveRingSet
        End Set
    End Property

    Public Property ActiveRingset As RingSet
        Get
            Return _ringSet
        End Get
        Set(value As RingSet)
            If value Is _ringSet Then Return
            _ringSet = value
            ActiveRing = Nothing
            If Not SuspendRaisingEvents Then RaiseEvent ActiveRingsetChanged(Me)
        End Set
    End Property

    Public Property ActiveRing As RingEntity
        Get
            Return _ring
        End Get
        Set(value As RingEntity)
            If value Is _ring Then Return
            _ring = value
            If Not SuspendRaisingEvents Then RaiseEvent ActiveRingChanged(Me)
        End Set
    End Property

    Public ReadOnly Property Blasts As BlastCollection
        Get
            Return _scenario?.Blasts
        End Get
    End Property

    ''' <summary>The blast at the index, Nothing past the last one (the number keys pick blasts so).</summary>
    Public Function BlastAtIndex(index As Integer) As Blast
        If Blasts Is Nothing OrElse index < 0 OrElse index >= Blasts.Count Then Return Nothing
        Return Blasts(index)
    End Function

    Public Property SelectedBlast As Blast
        Get
            Return _selectedBlast
        End Get
        Set(value As Blast)
            If value Is _selectedBlast Then Return
            _selectedBlast = value
            If Not SuspendRaisingEvents Then RaiseEvent SelectedBlastChanged(Me)
        End Set
    End Property

    ''' <summary>The holes selected in the views; never Nothing.</summary>
    Public Property SelectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
        Get
            If _selectedHoles Is Nothing Then _selectedHoles = New ObservableCollectionWithElementPropertyChanged(Of Hole)
            Return _selectedHoles
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of Hole))
            If value Is _selectedHoles Then Return
            _selectedHoles = value
            If Not SuspendRaisingEvents Then RaiseEvent RefreshRequested(Me)
        End Set
    End Property

    ''' <summary>The charges selected one by one (in the ring view); never Nothing.</summary>
    Public Property ChargeSelection As ObservableCollectionWithElementPropertyChanged(Of Charge)
        Get
            If _chargeSelection Is Nothing Then _chargeSelection = New ObservableCollectionWithElementPropertyChanged(Of Charge)
            Return _chargeSelection
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of Charge))
            If value Is _chargeSelection Then Return
            _chargeSelection = value
            If Not SuspendRaisingEvents Then RaiseEvent RefreshRequested(Me)
        End Set
    End Property
    Private _chargeSelection As ObservableCollectionWithElementPropertyChanged(Of Charge)

    ''' <summary>The charges of the selected holes and the charges selected one by one.</summary>
    Public ReadOnly Property SelectedCharges As List(Of Charge)
        Get
            Return SelectedHoles.SelectMany(Function(h) h.Charges).Concat(ChargeSelection).Distinct().ToList()
        End Get
    End Property
#End Region

#Region "Selection"
    ''' <summary>Selects the holes of the active ring (with its slot's), those with a charge of the explosive when one is given.</summary>
    Public Sub SelectAllInActiveRing(Optional explosive As Explosive = Nothing)
        If _ring?.Ring Is Nothing Then Return
        SelectHoles(_ring.Ring.GetRingAndSlotHoles(), explosive)
    End Sub

    ''' <summary>Selects the holes of the active ring set, those with a charge of the explosive when one is given.</summary>
    Public Sub SelectAllInActiveRingSet(Optional explosive As Explosive = Nothing)
        If _ringSet Is Nothing Then Return
        SelectHoles(_ringSet.RingEntities.Where(Function(re) re.Ring IsNot Nothing).SelectMany(Function(re) re.Ring.GetRingAndSlotHoles()), explosive)
    End Sub

    Private Sub SelectHoles(holes As IEnumerable(Of Hole), explosive As Explosive)
        Dim chosen = holes.Where(Function(h) explosive Is Nothing OrElse h.Charges.Any(Function(c) Object.Equals(c.Explosive, explosive))).ToList()
        SelectedHoles.Clear()
        For Each h In chosen
            SelectedHoles.Add(h)
        Next
        If Not SuspendRaisingEvents Then RaiseEvent RefreshRequested(Me)
    End Sub

    Public Function GetExplosivesInActiveRing() As List(Of Explosive)
        If _ring?.Ring Is Nothing Then Return New List(Of Explosive)
        Return ExplosivesOf(_ring.Ring.GetRingAndSlotHoles())
    End Function

    Public Function GetExplosivesInActiveRingSet() As List(Of Explosive)
        If _ringSet Is Nothing Then Return New List(Of Explosive)
        Return ExplosivesOf(_ringSet.RingEntities.Where(Function(re) re.Ring IsNot Nothing).SelectMany(Function(re) re.Ring.GetRingAndSlotHoles()))
    End Function

    Private Shared Function ExplosivesOf(holes As IEnumerable(Of Hole)) As List(Of Explosive)
        Return holes.SelectMany(Function(h) h.Charges).Select(Function(c) c.Explosive).Where(Function(e) e IsNot Nothing).Distinct().ToList()
    End Function
#End Region

#Region "Blast edits (through commands)"
    Public Sub AssignSelectedChargesToBlast(blast As Blast)
        Dim charges = SelectedCharges
        If blast Is Nothing OrElse charges.Count = 0 Then Return
        ExecuteAction(New Commands.Charges.UpdateChargeBlastAssignmentCommand(charges, blast, _scenario), True)
    End Sub

    Public Sub AssignSelectedChargesToSelectedBlast()
        AssignSelectedChargesToBlast(_selectedBlast)
    End Sub

    ''' <summary>A new blast, in the scenario's next colour, takes the selected charges.</summary>
    Public Sub AssignSelectedChargesToNewBlast()
        Dim charges = SelectedCharges
        If _scenario Is Nothing OrElse charges.Count = 0 Then Return
        ExecuteAction(New AssignChargesToNewBlastCommand(_scenario, _scenario.GetNextBlastColor(), charges), True)
    End Sub

    Public Sub UnassignSelectedCharges()
        Dim charges = SelectedCharges.Where(Function(c) c.BlastId <> -1).ToList()
        If charges.Count = 0 Then Return
        ExecuteAction(New Commands.Charges.UpdateChargeBlastAssignmentCommand(charges, Nothing, _scenario), True)
    End Sub

    Public Sub UnassignAllChargesFromBlast(blast As Blast)
        If blast Is Nothing OrElse blast.Charges.Count = 0 Then Return
        ExecuteAction(New Commands.Charges.UpdateChargeBlastAssignmentCommand(blast.Charges.ToList(), Nothing, _scenario), True)
    End Sub

    ''' <summary>An empty blast, named and coloured as the scenario's next one; it becomes the selected blast.</summary>
    Public Function AddNewBlast() As Blast
        If _scenario Is Nothing Then Return Nothing
        Dim blast As New Blast(_scenario.GetUniqueBlastName()) With {.Color = _scenario.GetNextBlastColor()}
        ExecuteAction(New AddBlastToScenarioCommand(blast, _scenario), True)
        SelectedBlast = blast
        Return blast
    End Function

    Public Sub RemoveBlast(blast As Blast)
        If blast Is Nothing OrElse _scenario Is Nothing Then Return
        ExecuteAction(New RemoveBlastFromScenarioCommand(_scenario, blast), True)
        If blast Is _selectedBlast Then SelectedBlast = Nothing
    End Sub

    Public Sub MergeBlasts(blast As Blast, others As IEnumerable(Of Blast))
        If blast Is Nothing OrElse others Is Nothing Then Return
        Dim secondary = others.Where(Function(b) b IsNot blast).ToList()
        If secondary.Count = 0 Then Return
        ExecuteAction(New MergeBlastsCommand(blast, secondary, _scenario), True)
    End Sub

    Public Sub ChangeBlastColor(blast As Blast, color As Color)
        If blast Is Nothing Then Return
        ExecuteAction(New UpdateBlastColorCommand(blast, color), True)
    End Sub

    Public Sub ChangeBlastName(blast As Blast, name As String)
        If blast Is Nothing OrElse String.IsNullOrWhiteSpace(name) OrElse name = blast.Id Then Return
        ExecuteAction(New UpdateBlastNameCommand(blast, name), True)
    End Sub

    Public Sub ShowBlast(blast As Blast)
        If blast Is Nothing Then Return
        ExecuteAction(New UpdateBlastVisibilityCommand(blast, True), True)
    End Sub

    Public Sub HideBlast(blast As Blast)
        If blast Is Nothing Then Return
        ExecuteAction(New UpdateBlastVisibilityCommand(blast, False), True)
    End Sub

    Public Sub HideAllOtherBlasts(blast As Blast)
        If blast Is Nothing OrElse Blasts Is Nothing Then Return
        ExecuteAction(New HideAllOtherBlastsCommand(blast, Blasts), True)
    End Sub
#End Region

End Class
