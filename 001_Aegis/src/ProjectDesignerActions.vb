Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports Aegis.Commands

''' <summary>
''' The edits the screens make to the active project, each made by its command: the command is
''' built from the items given (charges and priming points are grouped by the ring they are in),
''' executed, reported with its formatter's message when it is refused, and undone again when the
''' user declines to keep the change (see <see cref="ExecuteCommandPromptForKeepChanges"/>).
''' </summary>
Public Class ProjectDesignerActions

    Private ReadOnly _settings As GlobalSettings

    Public Sub New(settings As GlobalSettings)
        _settings = settings
    End Sub

    ''' <summary>The command executed once, its refusal shown to the owner with the generic messages.</summary>
    Public Shared Sub ExecuteCommand(owner As Control, command As IUndoableCommand)
        ExecuteCommandPromptForKeepChanges.Execute(command, owner, False, New GenericCommandErrorMessageFormatter())
    End Sub

#Region "Finding the rings"

    ''' <summary>The ring entity of the active project whose ring is the one given, or Nothing.</summary>
    Public Function FindRingEntity(ring As Ring) As RingEntity
        If ring Is Nothing OrElse _settings?.ActiveProject Is Nothing Then Return Nothing
        For Each scenario In _settings.ActiveProject.Scenarios
            For Each ringSet In scenario.RingSets
                For Each re In ringSet.RingEntities
                    If re.Ring Is ring Then Return re
                Next
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The charges grouped by the ring entity of their hole's ring, in the order met; charges
    ''' whose ring is not in the active project are left out.
    ''' </summary>
    Public Function GroupByRingEntity(charges As IEnumerable(Of Charge)) As Dictionary(Of RingEntity, List(Of Charge))
        Dim groups As New Dictionary(Of RingEntity, List(Of Charge))
        If charges Is Nothing Then Return groups
        For Each c In charges
            Dim re = FindRingEntity(c?.Hole?.Ring)
            If re Is Nothing Then Continue For
            If Not groups.ContainsKey(re) Then groups.Add(re, New List(Of Charge))
            groups(re).Add(c)
        Next
        Return groups
    End Function

    ''' <summary>The priming points grouped by the ring entity of their charge's hole.</summary>
    Public Function GroupByRingEntity(primingPoints As IEnumerable(Of PrimingPoint)) As Dictionary(Of RingEntity, List(Of PrimingPoint))
        Dim groups As New Dictionary(Of RingEntity, List(Of PrimingPoint))
        If primingPoints Is Nothing Then Return groups
        For Each pp In primingPoints
            Dim re = FindRingEntity(pp?.Charge?.Hole?.Ring)
            If re Is Nothing Then Continue For
            If Not groups.ContainsKey(re) Then groups.Add(re, New List(Of PrimingPoint))
            groups(re).Add(pp)
        Next
        Return groups
    End Function

#End Region

#Region "Charges"

    Public Sub UpdateChargeLength(charge As Charge, value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        UpdateChargeLength(New List(Of Charge) From {charge}, value, parent, showPrompt, displayUnit, displayDigits, displayTrailingZeros)
    End Sub

    Public Sub UpdateChargeLength(charges As List(Of Charge), value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        Dim command As New BulkUpdateChargeLengthCommand(GroupByRingEntity(charges), value)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt,
            New ChargeLengthCommandErrorMessageFormatter(displayDigits, displayDigits, displayTrailingZeros, MinimumChargeLength, charges.Count > 1))
    End Sub

    Public Sub UpdateChargeCollar(charge As Charge, value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        UpdateChargeCollar(New List(Of Charge) From {charge}, value, parent, showPrompt, displayUnit, displayDigits, displayTrailingZeros)
    End Sub

    Public Sub UpdateChargeCollar(charges As List(Of Charge), value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        Dim command As New BulkUpdateChargeCollarCommand(GroupByRingEntity(charges), value)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New ChargeCollarCommandErrorMessageFormatter())
    End Sub

    Public Sub UpdateChargeToe(charge As Charge, value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        UpdateChargeToe(New List(Of Charge) From {charge}, value, parent, showPrompt, displayUnit, displayDigits, displayTrailingZeros)
    End Sub

    Public Sub UpdateChargeToe(charges As List(Of Charge), value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        Dim command As New BulkUpdateChargeToeCommand(GroupByRingEntity(charges), value)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt,
            New ChargeToeCommandErrorMessageFormatter(displayDigits, displayDigits, displayTrailingZeros, MinimumChargeLength, charges.Count > 1))
    End Sub

    Public Sub UpdateChargeDiameter(charge As Charge, value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        UpdateChargeDiameter(New List(Of Charge) From {charge}, value, parent, showPrompt, displayUnit, displayDigits, displayTrailingZeros)
    End Sub

    Public Sub UpdateChargeDiameter(charges As List(Of Charge), value As Double, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        Dim command As New BulkUpdateChargeDiameterCommand(GroupByRingEntity(charges), value)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New ChargeDiameterCommandErrorMessageFormatter())
    End Sub

    Public Sub UpdateChargeExplosive(charges As List(Of Charge), parent As Control, newExplosive As Explosive, showPrompt As Boolean)
        Dim command As New BulkUpdateChargeExplosiveCommand(GroupByRingEntity(charges), newExplosive)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New ChargeExplosiveCommandErrorMessageFormatter(charges.Count > 1))
    End Sub

    Public Sub DeleteCharges(charges As List(Of Charge), parent As Control, showPrompt As Boolean)
        Dim command As New BulkDeleteChargesCommand(GroupByRingEntity(charges))
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New DeleteChargeCommandErrorMessageFormatter(charges.Count > 1))
    End Sub

    ''' <summary>The charges go to a new blast of the active scenario, in the scenario's next blast colour.</summary>
    Public Sub AssignChargesToNewBlast(charges As List(Of Charge), parent As Control, showPrompt As Boolean)
        Dim scenario = _settings?.ActiveProject?.ActiveScenario
        Dim color = If(scenario Is Nothing, Drawing.Color.Empty, scenario.GetNextBlastColor())
        Dim command As New AssignChargesToNewBlastCommand(scenario, color, charges)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New AssignChargesToNewBlastCommandErrorMessageFormatter())
    End Sub

    Public Sub UpdateChargeBlast(charges As List(Of Charge), parent As Control, showPrompt As Boolean, scenario As Scenario, blast As Blast)
        Dim command As New Commands.Charges.UpdateChargeBlastAssignmentCommand(charges, blast, scenario)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdateChargeBlastCommandErrorMessageFormatter())
    End Sub

    ''' <summary>
    ''' A charge added to the hole at the location given (see AddChargeToHoleCommand), its
    ''' refusal shown to the owner.
    ''' </summary>
    Public Sub AddNewChargeAtLocation(owner As Control, ringEntity As RingEntity, hole As Hole, location As Point3, showPrompt As Boolean)
        Dim command As New Commands.Holes.AddChargeToHoleCommand(ringEntity, hole, location)
        ExecuteCommandPromptForKeepChanges.Execute(command, owner, showPrompt, New AddNewChargeToHoleCommandErrorMessageFormatter())
    End Sub

    ''' <summary>The smallest charge length the commands keep (m).</summary>
    Private ReadOnly Property MinimumChargeLength As Double
        Get
            Return 0.001
        End Get
    End Property

#End Region

#Region "Priming points"

    Public Sub UpdatePrimingPointPosition(primingPoints As List(Of PrimingPoint), newPosition As Double, parent As Control, showPrompt As Boolean)
        For Each group In GroupByRingEntity(primingPoints)
            Dim command As New Commands.PrimingPoints.UpdatePrimingPointPositionCommand(group.Value, group.Key, newPosition)
            ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdatePrimingPointPositionCommandErrorMessageFormatter())
        Next
    End Sub

    Public Sub UpdatePrimingPointPrimerProduct(primingPoints As List(Of PrimingPoint), newPrimer As Primer, parent As Control, showPrompt As Boolean)
        For Each group In GroupByRingEntity(primingPoints)
            Dim command As New Commands.PrimingPoints.UpdatePrimingPointPrimerCommand(group.Value, group.Key, newPrimer)
            ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdatePrimingPointPrimerCommandErrorMessageFormatter())
        Next
    End Sub

    Public Sub UpdatePrimingPointDetonatorProduct(primingPoints As List(Of PrimingPoint), newDetonator As Detonator, parent As Control, showPrompt As Boolean)
        For Each group In GroupByRingEntity(primingPoints)
            Dim command As New Commands.PrimingPoints.UpdatePrimingPointDetonatorCommand(group.Value, group.Key, newDetonator)
            ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdatePrimingPointDetonatorCommandErrorMessageFormatter())
        Next
    End Sub

    Public Sub UpdatePrimingPointDelay(primingPoints As List(Of PrimingPoint), newDelay As Integer?, parent As Control, showPrompt As Boolean)
        Dim command As New Commands.PrimingPoints.UpdatePrimingPointDelayCommand(primingPoints, newDelay)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdatePrimingPointDelayCommandErrorMessageFormatter())
    End Sub

    ''' <summary>The delay asked of the user (blank clears it), then given to the priming points.</summary>
    Public Sub UpdatePrimingPointDelay(primingPoints As List(Of PrimingPoint), parent As Control, showPrompt As Boolean)
        Dim delay As Integer? = Nothing
        If Not AskForInteger(My.Resources.UI_Strings.str_Edit_Delays, My.Resources.UI_Strings.str_Delay, primingPoints, delay) Then Return
        UpdatePrimingPointDelay(primingPoints, delay, parent, showPrompt)
    End Sub

    Public Sub UpdatePrimingPointDelayNumber(primingPoints As List(Of PrimingPoint), newDelayNumber As Integer?, parent As Control, showPrompt As Boolean)
        Dim command As New Commands.PrimingPoints.UpdatePrimingPointDelayNumberCommand(primingPoints, newDelayNumber)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New UpdatePrimingPointDelayNumberCommandErrorMessageFormatter())
    End Sub

    ''' <summary>The delay number asked of the user (blank clears it), then given to the priming points.</summary>
    Public Sub UpdatePrimingPointDelayNumber(primingPoints As List(Of PrimingPoint), parent As Control, showPrompt As Boolean)
        Dim delayNumber As Integer? = Nothing
        If Not AskForInteger(My.Resources.UI_Strings.str_Edit_Delay_Numbers, My.Resources.UI_Strings.str_Delay_Number, primingPoints, delayNumber) Then Return
        UpdatePrimingPointDelayNumber(primingPoints, delayNumber, parent, showPrompt)
    End Sub

    Public Sub DeletePrimingPoints(primingPoints As List(Of PrimingPoint), parent As Control, showPrompt As Boolean)
        For Each group In GroupByRingEntity(primingPoints)
            Dim command As New Commands.PrimingPoints.DeletePrimingPointsCommand(group.Value, group.Key)
            ExecuteCommandPromptForKeepChanges.Execute(command, parent, showPrompt, New DeletePrimingPointCommandErrorMessageFormatter())
        Next
    End Sub

    ''' <summary>
    ''' A priming point added to the charge at the distance given from the charge's toe, with
    ''' the ring's priming primer and detonator, one of each.
    ''' </summary>
    Public Sub AddNewPrimingPoint(owner As Control, ringEntity As RingEntity, charge As Charge, distanceFromChargeToe As Double)
        If ringEntity Is Nothing OrElse charge Is Nothing Then Return
        Dim primer = ringEntity.PrimingParameters?.Primer
        Dim detonator = ringEntity.PrimingParameters?.Detonator
        Dim pp As New PrimingPoint(distanceFromChargeToe, charge, primer, detonator, 1, 1)
        charge.primingPoints.Add(pp)
        ringEntity.ChargesManuallyChanged({charge})
    End Sub

    ''' <summary>
    ''' Asks for a whole number; False when the user cancels or types something else. A blank
    ''' answer gives Nothing (no value). The first point's value is offered.
    ''' </summary>
    Private Shared Function AskForInteger(title As String, prompt As String, primingPoints As List(Of PrimingPoint), ByRef value As Integer?) As Boolean
        Dim offered = If(primingPoints IsNot Nothing AndAlso primingPoints.Count > 0 AndAlso Not Double.IsNaN(primingPoints(0).Delay), CInt(primingPoints(0).Delay).ToString(), String.Empty)
        Dim answer = Microsoft.VisualBasic.Interaction.InputBox(prompt, title, offered)
        If answer Is Nothing Then Return False
        answer = answer.Trim()
        If answer.Length = 0 Then
            value = Nothing
            Return True
        End If
        Dim parsed As Integer
        If Not Integer.TryParse(answer, parsed) Then Return False
        value = parsed
        Return True
    End Function

#End Region

#Region "Slots and planes"

    ''' <summary>A slot of the pattern given added to the ring; a failure is shown to the owner.</summary>
    Public Sub AddSlotToRing(owner As Control, ringEntity As RingEntity, pattern As SlotPattern)
        If ringEntity Is Nothing OrElse pattern Is Nothing Then Return
        Try
            ringEntity.AddSlot(pattern)
        Catch ex As Exception
            MessageBox.Show(owner, ex.Message, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>The ring's slot turned into single holes; a refusal is shown with its description.</summary>
    Public Sub ExplodeSlot(ringEntity As RingEntity)
        If ringEntity Is Nothing Then Return
        Dim result = RingEntityExtensions.ExplodeSlot(ringEntity, ringEntity.RingSet)
        If result IsNot Nothing AndAlso Not result.Pass Then
            MessageBox.Show(result.Description, result.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>The plane added to the active project.</summary>
    Public Sub AddAegisPlaneToProject(plane As AegisPlane, parent As Control)
        Dim command As New AddPlaneToProjectCommand(_settings?.ActiveProject, plane)
        ExecuteCommandPromptForKeepChanges.Execute(command, parent, False, New AddPlaneToProjectErrorMessageFormatter())
    End Sub

#End Region

End Class
