' Adds one explosive charge to a hole as an undoable command, filling the free stretch around a
' picked point. The constructor turns the point into a distance along the hole. BeforeExecute
' finds the nearest charges below and above that distance to bound the gap. InternalExecute either
' hands an empty hole to the loading module or cuts the gap from the hole polyline as a new
' charge, primes it and re-sorts the list. Validation reads those bounds, and undo restores the
' ring entity from the snapshot that InternalBackup takes.
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common.Math.Geometry

Namespace Commands.Holes
Public Class AddChargeToHoleCommand
    Inherits UUBase.AbstractUndoableCommand
    ' Public Declarations
    Public Overrides ReadOnly Property CommandName As String
        Get
            Return UI_Strings.str_Add_Charge
        End Get
    End Property
    'Public Declarations


    Protected ReadOnly DistanceAlongHole As Double
    Protected ReadOnly Location As UUBase.Common.Math.Geometry.Point3
    Protected ReadOnly Hole As UUBase.Common.Core.Hole

    Protected ReadOnly RingEntity As RingEntity
    ''' <summary>
    ''' This is the shortest gap allowed. With the default of 0 the length check in
    ''' GetInternalExecutionErrors never fires, since an absolute value is never below 0.
    ''' </summary>
    Public ReadOnly MinimumValue As Double

    ''' <summary>A charge added to the hole at the point given, if that stretch of the hole is free.</summary>
    Public Sub New(ringEntity As RingEntity, hole As UUBase.Common.Core.Hole, location As UUBase.Common.Math.Geometry.Point3, Optional minimumValue As Double = 0)
        Me.RingEntity = ringEntity
        Me.Hole = hole
        Me.Location = location
        Me.MinimumValue = minimumValue
        ' This is NaN when the hole or the point is missing, and GetInternalExecutionErrors then
        ' reports NO_VALID_DISTANCE instead of failing here.
        Me.DistanceAlongHole = If(hole Is Nothing OrElse location Is Nothing, Double.NaN, hole.getCompInHole(location))
    End Sub

    ' Sectioning Variables
    Private ToDistance As Double
    ''' <summary>
    ''' Together with ToDistance this bounds the free stretch: ToDistance is the lower distance (the
    ''' end of the previous charge, or 0) and FromDistance is the upper one (the start of the next
    ''' charge, or the hole length).
    ''' </summary>
    Private FromDistance As Double
    ''' <summary>
    ''' InternalBackup fills this snapshot, and undo is refused while it is Nothing.
    ''' </summary>
    Private Backup As RingEntityBackup

    Protected Overrides Sub BeforeExecute()
        Select Case True
            Case Not Hole Is Nothing
                ' An empty hole gets the whole length, from 0 to Hole.length.
                Select Case Hole.Charges.Count > 0
                    Case False
                        ' "From Collar"
                        ToDistance = 0
                        ' "To Length"
                        FromDistance = Hole.length
                    Case Else
                        Dim TL As UUBase.Common.Core.Charge = Nothing

                        ' ***         Find limits covered by our current charges
                        ' TL = Previous Limit
                        ' FND = Next Limit
                        Dim FND As UUBase.Common.Core.Charge = Nothing
                        ' TL becomes the charge ending nearest below the point and FND the charge
                        ' starting nearest above it, while a charge spanning the point falls in
                        ' neither branch. Example: charges 2 to 5 and 9 to 12 with the point at 7
                        ' give ToDistance 5 and FromDistance 9.
                        For Each Item As UUBase.Common.Core.Charge In Hole.Charges
                            ' IF we are ABOVE (lower) of our insertion point, then check
                            If Item.To < DistanceAlongHole Then
                                If TL Is Nothing Then TL = Item
                                If Item.To > TL.To Then TL = Item
                            ElseIf Item.From > DistanceAlongHole Then
                                If FND Is Nothing Then FND = Item
                                If Item.From < FND.From Then FND = Item
                            End If
                        Next
                        ToDistance = If(TL Is Nothing, 0, TL.To)
                        ' "To Length"
                        FromDistance = If(FND Is Nothing, Hole.length, FND.From)
                End Select
            Case Else
                ' Without a hole both bounds are NaN, but validation returns HOLE_NOTFOUND before
                ' it reads them.
                ToDistance = Double.NaN
                FromDistance = Double.NaN
        End Select
    End Sub

    Protected Overrides Sub InternalExecute(Optional ByVal token As System.Threading.CancellationToken = Nothing)
        ' New charge mode
        Hole.Load = True ' (To allow multiple throughers per hole)

        Select Case Hole.Charges.Count > 0
            Case False ' Nothing to bother with
                Hole.Load = True
                ' With no charges the loading module builds the charge from the loading
                ' parameters, and the bounds from BeforeExecute are not used.
                RingEntity.RingSet.LoadingModule.AddCharge(Hole, RingEntity.LoadingParameters)
            Case Else
                ' &diams;       Add new charge
                Dim CL = Hole.Polyline.CloneSection(ToDistance, FromDistance)
                ' The charge covers the gap section of the polyline, and its radius is capped at
                ' the hole radius: a hole of 0.05 with a parameter of 0.06 gives 0.05.
                Dim NewCharge As New UUBase.Common.Core.Charge(
                    CL,
                    RingEntity.LoadingParameters.Explosive,
                    Math.Min(Hole.Radius, RingEntity.LoadingParameters.ChargeRadius))

                ' &diams;       Backup current collection
                Dim OLD As New List(Of UUBase.Common.Core.Charge)(Hole.Charges)
                ' The list is rebuilt from a copy plus the new charge and then sorted by position,
                ' so the new charge sits between its neighbours.
                OLD.Add(NewCharge)
                Hole.Charges.Clear()
                Hole.Charges.AddRange(OLD)
                Hole.Charges.Sort(New UUBase.Common.Core.ChargePositionComparer())

                RingEntity.SelectedCharge = Nothing

                ' Only the new charge is passed to priming.
                RingEntity.RingSet.PrimingModule.PrimeCharges(
                    {NewCharge},
                    RingEntity.PrimingParameters)
        End Select
        ' This runs on both branches, so the ring entity receives the final charge list.
        RingEntity.ChargesManuallyChanged(Hole.Charges)
    End Sub
    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Dim Errors As New List(Of ErrorCodes)

        If Hole Is Nothing Then Errors.Add(ErrorCodes.HOLE_NOTFOUND)
        If RingEntity Is Nothing Then Errors.Add(ErrorCodes.ENTITY_NOTFOUND)
        If Not RingEntity Is Nothing AndAlso (RingEntity.RingSet Is Nothing) Then Errors.Add(ErrorCodes.RINGSET_NOTFOUND)
        ' Returning early lets the checks below dereference RingEntity and Hole.
        If Errors.Count > 0 Then Return Errors

        If RingEntity.LoadingParameters Is Nothing Then Errors.Add(ErrorCodes.CHARGE_PARAMETER_NOTFOUND)
        If RingEntity.PrimingParameters Is Nothing Then Errors.Add(ErrorCodes.DETANDSEQ_NOTFOUND)

        If Not RingEntity.LoadingParameters Is Nothing AndAlso RingEntity.LoadingParameters.Explosive Is Nothing Then Errors.Add(ErrorCodes.EXPLOSIVE_NOTFOUND)
        If Double.IsNaN(DistanceAlongHole) OrElse Double.IsInfinity(DistanceAlongHole) Then Errors.Add(ErrorCodes.NO_VALID_DISTANCE)

        ' Check if there is already a charge anchor at the specified location
        Dim ChargeAtPoint = UUBase.Common.Core.HoleExtensions.GetChargeAtPoint(Hole, Location, False)
        ' A point that already lies in a charge is refused, which matches BeforeExecute skipping
        ' charges that span the point.
        If (Not ChargeAtPoint Is Nothing) AndAlso (Not Errors.Contains(ErrorCodes.CONNECTOR_ALREADY_CONTAINS_CHARGE)) Then Errors.Add(ErrorCodes.CONNECTOR_ALREADY_CONTAINS_CHARGE)

        ' Is the current charge selection too small?
        If (Math.Abs(FromDistance - ToDistance) < MinimumValue) Then
            If Not Errors.Contains(ErrorCodes.SECTIONING_MINIMUM_LENGTH) Then
                Errors.Add(ErrorCodes.SECTIONING_MINIMUM_LENGTH)
            End If
        End If
        Return Errors
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Dim Errors As New List(Of ErrorCodes)
        If Hole Is Nothing Then Errors.Add(ErrorCodes.HOLE_NOTFOUND)
        If RingEntity Is Nothing Then Errors.Add(ErrorCodes.ENTITY_NOTFOUND)
        If Not RingEntity Is Nothing AndAlso (RingEntity.RingSet Is Nothing) Then Errors.Add(ErrorCodes.RINGSET_NOTFOUND)
        If Errors.Count > 0 Then Return Errors
        If Backup Is Nothing Then Errors.Add(ErrorCodes.BACKUP_NOTFOUND)
        Return Errors

    End Function

    Protected Overrides Sub InternalBackup()
        ' This snapshots the ring entity, which Restore later puts back.
        Backup = New RingEntityBackup(RingEntity)
    End Sub

    Protected Overrides Sub InternalUndo(Optional ByVal Token As System.Threading.CancellationToken = Nothing)
        Try
            Backup.Restore()
            ' This signals a geometry change after the charges revert.
            RingEntity.notifyGeometryChange()
        Catch ex As Exception
            ' Any failure is rethrown as a new exception with the localized undo-failed message,
            ' and the original exception is not attached.
            Throw New Exception(UI_Strings.str_Undo_Sequence_failed)
        End Try
    End Sub
End Class
End Namespace
