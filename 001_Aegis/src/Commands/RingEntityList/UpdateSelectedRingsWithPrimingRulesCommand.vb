' Applies a list of priming rules to each selected ring entity and undoes it from a snapshot taken
' first. Execute checks GetErrorCode through CanExecute, then calls PreserveOriginalPriming. That
' records, for every charge with primers in the rings' holes and slot holes, its priming points in
' order and their non-NaN prime times, plus each ring's edit state. Only then does it ask each
' ring to apply the rules. Undo calls RestorePriming, which walks the recorded rings, rebuilds
' each charge's priming list from the snapshot and puts back the prime times and edit states. A
' priming violation is stored so that GetErrorCode reports it.
Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Ringset
Imports UUBase.RingGeneration

Namespace Commands.RingEntityList

    Public Class UpdateSelectedRingsWithPrimingRulesCommand
        Implements IUndoableCommand

#Region "Enums"

        ''' <summary>
        ''' CanExecute passes only when the code converts to the integer value of None, which is 0.
        ''' </summary>
        Public Enum Errors
            None
            NoRingsSelected
            NoRingset
            ViolateBlastPrimingPoints
        End Enum

#End Region

#Region "Variables"

        ''' <summary>
        ''' Maps each charge to the same PrimingPoint objects it held before Execute, in their
        ''' original order. Only charges with primers are keys.
        ''' </summary>
        Private originalFunctionalPriming As Dictionary(Of Charge, List(Of PrimingPoint))
        ''' <summary>
        ''' Holds the prime time per priming point, kept only when the time is not NaN and, in ring
        ''' holes, when the charge's BlastId is above -1. Points missing here keep whatever time
        ''' they have on undo.
        ''' </summary>
        Private originalNonFunctionalPrimeTime As Dictionary(Of PrimingPoint, Double)

        ''' <summary>
        ''' Its keys are also the set of rings RestorePriming walks, so a ring skipped here is not
        ''' restored.
        ''' </summary>
        Private originalRingEditStates As Dictionary(Of RingEntity, RingEntity.EditStates)

        Private appliedRules As List(Of PrimingRule)

        Private targetRingSet As RingSet
        Private selectedRings As List(Of RingEntity)
        ''' <summary>
        ''' Set only by Execute when a rule violation is caught, and cleared at the start of each
        ''' Execute.
        ''' </summary>
        Private validationError As Errors = Errors.None

#End Region

#Region "Constructor"

        Public Sub New(rules As List(Of PrimingRule), ringSet As RingSet, selectedRings As List(Of RingEntity))
            MyBase.New()
            ' The ring set is read only by GetErrorCode, where it is checked for Nothing.
            Me.targetRingSet = ringSet
            Me.appliedRules = rules
            Me.selectedRings = selectedRings
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Creates fresh dictionaries on each call, so a later Execute replaces the earlier
        ''' snapshot. With no selected rings they stay empty.
        ''' </summary>
        Private Sub PreserveOriginalPriming()
            Me.originalFunctionalPriming = New Dictionary(Of Charge, List(Of PrimingPoint))
            Me.originalRingEditStates = New Dictionary(Of RingEntity, RingEntity.EditStates)
            Me.originalNonFunctionalPrimeTime = New Dictionary(Of PrimingPoint, Double)
            If Me.selectedRings Is Nothing OrElse Me.selectedRings.Count = 0 Then
                Return
            End If
            For Each selectedRing As RingEntity In Me.selectedRings
                If selectedRing Is Nothing OrElse selectedRing.Ring Is Nothing Then
                    Continue For
                End If

                ' Add throws if the same ring entity appears twice in the selection.
                Me.originalRingEditStates.Add(selectedRing, selectedRing.EditState)

                Dim currentRing As Ring = selectedRing.Ring
                If currentRing.Holes Is Nothing OrElse currentRing.Holes.Count = 0 Then
                    Continue For
                End If

                For Each ringHole As Hole In currentRing.Holes
                    If ringHole.Charges Is Nothing OrElse ringHole.Charges.Count = 0 Then
                        Continue For
                    End If

                    For Each holeCharge As Charge In ringHole.Charges
                        ' Charges with no primers are not recorded, so on undo their priming lists
                        ' are just cleared.
                        If holeCharge.primingPoints Is Nothing OrElse holeCharge.primerCount = 0 Then
                            Continue For
                        End If
                        For Each pp As PrimingPoint In holeCharge.primingPoints
                            If Not Me.originalFunctionalPriming.ContainsKey(holeCharge) Then
                                Me.originalFunctionalPriming.Add(holeCharge, New List(Of PrimingPoint))
                            End If
                            Me.originalFunctionalPriming(holeCharge).Add(pp)

                            ' The point is already in the functional list. Only its prime time
                            ' goes unsaved when the charge's BlastId is -1 or less or the time is
                            ' NaN.
                            If holeCharge.BlastId <= -1 OrElse Double.IsNaN(pp.PrimeTime) Then
                                Continue For
                            End If
                            Me.originalNonFunctionalPrimeTime.Add(pp, pp.PrimeTime)
                        Next
                    Next
                Next

                ' Slot hole charges follow the same steps, but without the BlastId check.
                If currentRing?.Slot?.Holes IsNot Nothing AndAlso currentRing.Slot.Holes.Count <> 0 Then
                    For Each slotHole As Hole In currentRing.Slot.Holes
                        If slotHole.Charges Is Nothing OrElse slotHole.Charges.Count = 0 Then
                            Continue For
                        End If

                        For Each slotCharge As Charge In slotHole.Charges
                            If slotCharge.primingPoints Is Nothing OrElse slotCharge.primerCount = 0 Then
                                Continue For
                            End If
                            For Each pp As PrimingPoint In slotCharge.primingPoints
                                If Not Me.originalFunctionalPriming.ContainsKey(slotCharge) Then
                                    Me.originalFunctionalPriming.Add(slotCharge, New List(Of PrimingPoint))
                                End If
                                Me.originalFunctionalPriming(slotCharge).Add(pp)

                                If Double.IsNaN(pp.PrimeTime) Then
                                    Continue For
                                End If
                                Me.originalNonFunctionalPrimeTime.Add(pp, pp.PrimeTime)
                            Next
                        Next
                    Next
                End If
            Next

        End Sub

        ''' <summary>
        ''' Does nothing unless a snapshot exists, so Undo before any Execute changes nothing.
        ''' </summary>
        Private Sub RestorePriming()
            If Me.originalFunctionalPriming Is Nothing OrElse Me.originalRingEditStates Is Nothing Then
                Return
            End If
            If Me.originalRingEditStates.Count = 0 Then
                Return
            End If
            For Each entity As RingEntity In Me.originalRingEditStates.Keys
                If entity Is Nothing OrElse entity.Ring Is Nothing Then
                    Continue For
                End If

                Dim currentRing As Ring = entity.Ring
                If currentRing.Holes Is Nothing OrElse currentRing.Holes.Count = 0 Then
                    Continue For
                End If

                For Each ringHole As Hole In currentRing.Holes
                    If ringHole.Charges Is Nothing OrElse ringHole.Charges.Count = 0 Then
                        Continue For
                    End If

                    For Each holeCharge As Charge In ringHole.Charges
                        ' Every charge in a recorded ring's holes is cleared, including ones added
                        ' after the snapshot. A charge not in the snapshot keeps an empty list.
                        holeCharge.primingPoints.Clear()
                        If Not Me.originalFunctionalPriming.ContainsKey(holeCharge) OrElse Me.originalFunctionalPriming(holeCharge).Count = 0 Then
                            Continue For
                        End If
                        Dim originalPoints As List(Of PrimingPoint) = Me.originalFunctionalPriming(holeCharge)
                        For index As Integer = 0 To originalPoints.Count - 1
                            Dim pp As PrimingPoint = originalPoints(index)
                            If Me.originalNonFunctionalPrimeTime.ContainsKey(pp) Then
                                ' The saved time is written back onto the same object before it is
                                ' re-inserted. For example, a point saved at 25 and changed to 40
                                ' by the rules returns at 25.
                                pp.PrimeTime = Me.originalNonFunctionalPrimeTime(pp)
                            End If
                            ' The list was cleared, so inserting at index 0, 1, 2 in turn rebuilds
                            ' the original order.
                            holeCharge.primingPoints.Insert(index, pp)
                        Next
                    Next
                Next

                If currentRing?.Slot?.Holes IsNot Nothing AndAlso currentRing.Slot.Holes.Count > 0 Then
                    For Each slotHole As Hole In currentRing.Slot.Holes
                        If slotHole.Charges Is Nothing OrElse slotHole.Charges.Count = 0 Then
                            Continue For
                        End If

                        For Each slotCharge As Charge In slotHole.Charges
                            If slotCharge.primingPoints Is Nothing Then
                                Continue For
                            End If
                            slotCharge.primingPoints.Clear()
                            If Not Me.originalFunctionalPriming.ContainsKey(slotCharge) OrElse Me.originalFunctionalPriming(slotCharge).Count = 0 Then
                                Continue For
                            End If
                            Dim originalPoints As List(Of PrimingPoint) = Me.originalFunctionalPriming(slotCharge)
                            For index As Integer = 0 To originalPoints.Count - 1
                                Dim pp As PrimingPoint = originalPoints(index)
                                If Me.originalNonFunctionalPrimeTime.ContainsKey(pp) Then
                                    pp.PrimeTime = Me.originalNonFunctionalPrimeTime(pp)
                                End If
                                slotCharge.primingPoints.Insert(index, pp)
                            Next
                        Next
                    Next
                End If

                entity.notifyGeometryChange()
                ' Assigned after notifyGeometryChange, so the ring ends in the edit state saved
                ' before Execute.
                entity.EditState = Me.originalRingEditStates(entity)
            Next
        End Sub

#End Region

#Region "Public/Interface Properties and Methods"
        Public Sub Undo() Implements IUndoableCommand.Undo
            Me.RestorePriming()
        End Sub

        ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
            Get
                Return My.Resources.UI_Strings.str_Apply_Priming_Rules_to_Selected_Rings
            End Get
        End Property

        Public Sub Execute() Implements IUndoableCommand.Execute
            ' Clearing the stored violation first lets a command that failed a rule check run
            ' again when the selection and ring set are valid.
            Me.validationError = Errors.None
            If Not CanExecute() Then
                Throw New Exception("Command is not valid for execution.")
            End If
            Me.PreserveOriginalPriming()
            ' Rings are processed in selection order. If one throws, the rings before it keep the
            ' new priming until Undo restores the snapshot.
            For Each selectedRing As RingEntity In Me.selectedRings
                If selectedRing.Ring Is Nothing Then
                    Continue For
                End If
                Try
                    selectedRing.ApplyPrimingRulesToHoleCollection(Me.appliedRules)
                Catch ex As ViolatePrimingException
                    Me.validationError = Errors.ViolateBlastPrimingPoints
                    Throw ex
                End Try
            Next
        End Sub

        Public Sub Redo() Implements IUndoableCommand.Redo
            Throw New NotImplementedException()
        End Sub

        Public Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute
            ' For example, an empty selection gives NoRingsSelected, value 1, which is not 0, so
            ' the result is False.
            Return Convert.ToInt32(Me.GetErrorCode()) = Errors.None
        End Function

        Public Overloads Function GetErrorCode() As [Enum] Implements IUndoableCommand.GetErrorCode
            ' Checks run in this order, so an empty selection is reported even when the ring set
            ' is also missing.
            If Me.selectedRings Is Nothing OrElse Me.selectedRings.Count = 0 Then
                Return Errors.NoRingsSelected
            End If
            If Me.targetRingSet Is Nothing Then
                Return Errors.NoRingset
            End If
            If Me.validationError <> Errors.None Then
                Return Me.validationError
            End If
            Return Errors.None
        End Function

#End Region

    End Class

End Namespace
