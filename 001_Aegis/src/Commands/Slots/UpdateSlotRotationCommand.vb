' Rotates a slot within its ring as a command. Execute first checks GetErrorCode, then calls
' Slot.UpdateRotation with the stored angle. On any failure it calls Undo and rethrows. A
' drift-floor drilling failure also sets a flag that blocks all later runs.
Imports Aegis.Extensions
Imports UUBase.Common.Core
Imports UUBase.RingGeneration

Namespace Commands.Slots
Public Class UpdateSlotRotationCommand
    Inherits AbstractSlotCommand
    Private ReadOnly SingleSideGoal As Double

    ''' <summary>Set when the slot could not be placed (no drift floor found): the command is refused from then on.</summary>
    Public Property UnexpectedUIAborted As Boolean

    ''' <summary>The slot turned to the angle given.</summary>
    Public Sub New(slot As Slot, ringEntity As RingEntity, angle As Double)
        MyBase.New(slot, ringEntity)
        SingleSideGoal = angle
    End Sub

    ''' <summary>
    ''' Only None, value 0, lets CanExecute return true.
    ''' </summary>
    Public Enum Errors
        None

        NoSlot
        SlotNotAPartOfRing
        InBlast
        NoRing
        DrillingException
    End Enum

    Public Overrides Sub Execute()
        MyBase.Execute()
        If Not CanExecute() Then
            Throw New Exception("The slot rotation cannot be updated.")
        End If
        Try
            Slot.UpdateRotation(SingleSideGoal, RingEntity)
        Catch ex As Exception
            Undo()
            ' Only a DrillingException carrying exactly the drift-floor resource message sets the
            ' flag; other failures leave the command runnable again.
            If TypeOf ex Is DrillingException AndAlso String.Equals(ex.Message, My.Resources.UI_Strings.str_Could_not_find_drift_floor) Then
                UnexpectedUIAborted = True
            End If
            Throw ex
        End Try
        ' Reached only after the rotation succeeded.
        SetActiveSlot()
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Slot_Rotation
        End Get
    End Property

    Public Overrides Function CanExecute() As Boolean
        Return Convert.ToInt32(GetErrorCode()) = 0
    End Function

    Public Overrides Function GetErrorCode() As [Enum]
        If Slot Is Nothing Then Return Errors.NoSlot
        If RingEntity Is Nothing Then Return Errors.NoRing

        ' Only the first hole's blast state is checked, and a slot without holes skips this test.
        If Slot.Holes.Count > 0 AndAlso Slot.Holes.First.isInBlast Then
            Return Errors.InBlast
        End If
        If Slot.Ring Is Nothing Then
            Return Errors.SlotNotAPartOfRing
        End If
        ' Checked last, so missing slot, ring, blast and ring-membership errors are reported
        ' first.
        If UnexpectedUIAborted Then
            Return Errors.DrillingException
        End If
        Return Errors.None
    End Function
End Class
End Namespace
