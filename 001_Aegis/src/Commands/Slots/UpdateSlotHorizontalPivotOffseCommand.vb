Imports Aegis.Extensions
Imports System.ComponentModel
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.CustomAttributes
Imports calmeZo.Presenters.CommandContract
Imports Aegis.UserInterface

Namespace Commands.Slots

    Partial Public Class UpdateSlotHorizontalPivotOffseCommand
        Inherits AbstractSlotCommand

        ''' <summary>
        ''' None is the first member, so its value is 0. That is the only value CanExecute accepts,
        ''' and every other member makes Execute throw.
        ''' </summary>
        Public Enum Errors
            None
            NoSlot
            NoRing
            InBlast
            SlotNotAPartOfRing
        End Enum

        ''' <summary>
        ''' The new offset is applied by Execute through Slot.UpdateHorizontalPivotOffset along with
        ''' RingEntity.
        ''' </summary>
        Private ReadOnly NewHorizontalPivotOffset As Double

        ''' <summary>The slot's pivot moved sideways by the offset given.</summary>
        Public Sub New(slot As Slot, ringEntity As RingEntity, offset As Double)
            MyBase.New(slot, ringEntity)
            NewHorizontalPivotOffset = offset
        End Sub


#Region " Command Path "

        ''' <summary>
        ''' Execute runs the base Execute first, then the check, so a failing check throws only
        ''' after the base call.
        ''' </summary>
        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            ' The slot is updated first, and SetActiveSlot runs only after the new offset is
            ' applied.
            Slot.UpdateHorizontalPivotOffset(NewHorizontalPivotOffset, RingEntity)
            SetActiveSlot()

        End Sub

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Slot_Horizontal_Pivot_Offset
            End Get
        End Property


        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function


        ''' <summary>
        ''' A missing slot or ring is reported before blast state. Slot.Ring is tested last, so a
        ''' slot in a blast that has no ring reports InBlast.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Slot Is Nothing Then
                Return Errors.NoSlot
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf Slot.Holes.Count > 0 AndAlso Slot.Holes.First.IsInBlast Then
                Return Errors.InBlast
            ElseIf Slot.Ring Is Nothing Then
                Return Errors.SlotNotAPartOfRing
            Else
                Return Errors.None
            End If
        End Function

#End Region

    End Class


End Namespace
