' Deletes chosen ring objects in bulk and wraps a charge-grid edit so it can run later.
' DeleteMultipleRingObjects fills in the three per-kind hooks of AbstractBulkOp. Each hook acts
' only when the stored target matches its kind or is NotSpecific, and it returns how many items it
' counted. ChargeGridAction stores a delegate with every argument it needs, and Execute replays
' them through ICommandExecutor.
Option Explicit On


Imports UUBase.Common.Core

Public Class DeleteMultipleRingObjects
    Inherits AbstractBulkOp

    Public Enum TargetObject
        NotSpecific = 0
        Hole = 1
        Charge = 2
        PrimingPoint = 3
    End Enum

    ''' <summary>
    ''' Set once in the constructor; decides which of the three overrides do any work.
    ''' </summary>
    Private target As TargetObject

    ''' <summary>Deletes the checked holes, charges or priming points (or all three kinds) of the scenario's rings.</summary>
    Public Sub New(target As TargetObject, scenario As Scenario)
        MyBase.New(scenario)
        Me.target = target
    End Sub
    Protected Overrides Function BulkOpHoles(re As RingEntity, holes() As UUBase.Common.Core.Hole) As Integer
        Dim deletedCount As Integer = 0
        Dim n As Integer
        ' NotSpecific (0) removes all three kinds.
        Select Case target
            Case TargetObject.NotSpecific, TargetObject.Hole
                ' Walks the array from last to first, so for three holes n takes 2, 1 and 0. An
                ' empty array gives -1, which skips the loop and returns 0.
                n = holes.Count - 1
                Do While n >= 0
                    ' A hole is counted only when Remove on the ring's Holes collection reports
                    ' success.
                    If re.Ring.Holes.Remove(holes(n)) Then deletedCount += 1
                    n -= 1
                Loop
        End Select
        Return deletedCount
    End Function
    Protected Overrides Function BulkOpCharges(re As RingEntity, charges() As UUBase.Common.Core.Charge) As Integer
        Dim deletedCount As Integer = 0
        Dim n As Integer
        Select Case target
            Case TargetObject.NotSpecific, TargetObject.Charge
                n = charges.Count - 1
                Do While n >= 0
                    ' Removes the charge from its own hole's collection. Each visited charge adds
                    ' one to the count.
                    charges(n).Hole.Charges.Remove(charges(n))
                    deletedCount += 1
                    n -= 1
                Loop
        End Select
        Return deletedCount
    End Function
    Protected Overrides Function BulkOpPrimePoints(re As RingEntity, ppoint() As UUBase.Common.Core.PrimingPoint) As Integer
        Dim i As Integer
        Dim deletedCount As Integer = 0
        Select Case target
            Case TargetObject.NotSpecific, TargetObject.PrimingPoint
                i = ppoint.Count - 1
                Do While i >= 0
                    ' Detaches the priming point from the charge that owns it.
                    ppoint(i).Charge.primingPoints.Remove(ppoint(i))
                    deletedCount += 1
                    i -= 1
                Loop
        End Select
        ' Of these three overrides, only this one notifies the ring entity of a geometry change,
        ' and only when it counted at least one priming point.
        If deletedCount > 0 Then re.notifyGeometryChange()
        Return deletedCount
    End Function
End Class

Public Class ChargeGridAction(Of T)
    Implements ICommandExecutor

    ''' <summary>
    ''' Execute passes the stored constructor values to the delegate in this parameter order.
    ''' </summary>
    Public Delegate Sub ActionWithFormattedError(charge As Charge, value As T, parent As Control, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)

    Public ReadOnly Property NewValue As T
    Public ReadOnly Property SourceCharge As Charge
    Public ReadOnly Property ParentControl As Control
    Public ReadOnly Property ShowPrompt As Boolean
    Public ReadOnly Property ActionToPerform As ActionWithFormattedError
    Public ReadOnly Property DisplayUnit As Integer
    Public ReadOnly Property DisplayDigits As Integer
    Public ReadOnly Property DisplayTrailingZeros As Boolean

    Public Sub New(action As ActionWithFormattedError, charge As Charge, parent As Control,
            value As T, showPrompt As Boolean, displayUnit As Integer, displayDigits As Integer, displayTrailingZeros As Boolean)
        SourceCharge = charge
        ParentControl = parent
        ActionToPerform = action
        NewValue = value
        Me.ShowPrompt = showPrompt
        Me.DisplayDigits = displayDigits
        Me.DisplayUnit = displayUnit
        Me.DisplayTrailingZeros = displayTrailingZeros
    End Sub

    Public Sub Execute() Implements ICommandExecutor.Execute
        ' Execute does nothing when no delegate was given.
        If ActionToPerform Is Nothing Then Return
        ActionToPerform.Invoke(SourceCharge, NewValue, ParentControl, ShowPrompt, DisplayUnit, DisplayDigits, DisplayTrailingZeros)
    End Sub
End Class
