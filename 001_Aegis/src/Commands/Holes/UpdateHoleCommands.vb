Imports Aegis.Extensions
Imports System.ComponentModel
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.CustomAttributes
Imports calmeZo.Presenters.CommandContract
Imports Aegis.UserInterface

Namespace Commands.Holes

    Partial Public Class UpdateHoleNameCommand
        Inherits AbstractHoleCommand


        Private ReadOnly NewID As String

        ''' <summary>
        ''' The ID is stored as given, with no check here. A Nothing hole is allowed at construction
        ''' and is reported later by GetErrorCode as NoHole.
        ''' </summary>
        Public Sub New(hole As Hole, ringEntity As RingEntity, newID As String)
            MyBase.New(hole, ringEntity)
            Me.NewID = newID
        End Sub

#Region " Command Path "

        ''' <summary>
        ''' The display name comes from the UI string resources, not from a literal.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_ID
            End Get
        End Property

        ''' <summary>
        ''' This returns False. The rotation, tilt, toe offset and both toe spacing commands in this
        ''' file return True.
        ''' </summary>
        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The base Execute runs before the check, so a failed check throws only after the base
        ''' call has already run.
        ''' </summary>
        Public Overrides Sub Execute()
            MyBase.Execute()
            ' Execute repeats the check so a direct call cannot bypass it. Any nonzero error code
            ' throws.
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            ' This command checks only that the hole exists. Blast, survey and lock state are not
            ' tested for an ID change.
            Hole.UpdateId(NewID)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            ' Only an error code whose integer value is 0 passes. Every other code, here or in the
            ' sibling commands, makes Execute throw.
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        ''' <summary>
        ''' Only a missing hole blocks a rename. A Nothing RingEntity still yields Errors.None,
        ''' because Execute passes no ring to UpdateId.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then
                Return Errors.NoHole
            Else
                Return Errors.None
            End If
        End Function

        ''' <summary>
        ''' Undo does not call the base Undo or re-run GetErrorCode before writing the ID back.
        ''' </summary>
        Public Overrides Sub Undo()
            ' Undo restores the ID from _cachedHole, not from the hole being edited.
            Hole.UpdateId(_cachedHole.Id)
        End Sub

#End Region

    End Class


    Partial Public Class UpdateHoleRotationCommand
        Inherits AbstractHoleCommand


        ''' <summary>
        ''' The angle is kept exactly as passed. Execute hands it to Hole.UpdateRotation together
        ''' with RingEntity, and no range is checked here.
        ''' </summary>
        Private ReadOnly NewRotation As Double

        ''' <summary>
        ''' The hole and ring go to the base constructor, which exposes them as Hole and RingEntity
        ''' for GetErrorCode and Execute.
        ''' </summary>
        Public Sub New(hole As Hole, ringEntity As RingEntity, newRotation As Double)
            MyBase.New(hole, ringEntity)
            Me.NewRotation = newRotation
        End Sub

#Region " Command Path "

        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Rotation
            End Get
        End Property

        ''' <summary>
        ''' Execute only reaches UpdateRotation when GetErrorCode returned None. So RingEntity and
        ''' its RingSet are non-null at that call, and the hole is not in a blast, not surveyed and
        ''' not locked.
        ''' </summary>
        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            Hole.UpdateRotation(NewRotation, RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        Public Overrides Function GetErrorCode() As [Enum]
            ' The hole and ring checks come first because later checks dereference Hole,
            ' RingEntity and RingEntity.RingSet. A missing ring is reported ahead of any blast,
            ' survey or lock state.
            If Hole Is Nothing Then
                Return Errors.NoHole
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf RingEntity.RingSet Is Nothing Then
                Return Errors.NoRingSet
            ElseIf Hole.IsInBlast() Then
                Return Errors.InBlast
            ElseIf Hole.Surveyed IsNot Nothing Then
                ' Any non-null Surveyed value blocks the change. A hole that is both surveyed and
                ' locked reports Surveyed, because this branch is tested before IsLocked.
                Return Errors.Surveyed
            ElseIf Hole.IsLocked Then
                Return Errors.Locked
            Else
                Return Errors.None
            End If
        End Function

#End Region

    End Class


    Partial Public Class UpdateHoleTiltCommand
        Inherits AbstractHoleCommand


        ''' <summary>
        ''' The tilt value is passed unchanged to Hole.UpdateTilt with the ring, and no bounds are
        ''' applied here.
        ''' </summary>
        Private ReadOnly NewTilt As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, newTilt As Double)
            MyBase.New(hole, ringEntity)
            Me.NewTilt = newTilt
        End Sub

#Region " Command Path "

        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Tilt
            End Get
        End Property

        ''' <summary>
        ''' Execute follows the same order as the rotation command: base Execute, then the
        ''' error-code check, then the hole update with RingEntity.
        ''' </summary>
        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            Hole.UpdateTilt(NewTilt, RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        Public Overrides Function GetErrorCode() As [Enum]
            ' These checks run in the same order as the rotation command's, so the same hole
            ' reports the same first error.
            If Hole Is Nothing Then
                Return Errors.NoHole
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf RingEntity.RingSet Is Nothing Then
                Return Errors.NoRingSet
            ElseIf Hole.IsInBlast() Then
                Return Errors.InBlast
            ElseIf Hole.Surveyed IsNot Nothing Then
                Return Errors.Surveyed
            ElseIf Hole.IsLocked Then
                Return Errors.Locked
            Else
                Return Errors.None
            End If
        End Function

#End Region

    End Class


    Partial Public Class UpdateHoleToeOffsetCommand
        Inherits AbstractHoleCommand



        ''' <summary>
        ''' The offset is passed unchanged to Hole.UpdateToeOffset along with RingEntity.
        ''' </summary>
        Private ReadOnly NewToeOffset As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, newToeOffset As Double)
            MyBase.New(hole, ringEntity)
            Me.NewToeOffset = newToeOffset
        End Sub

#Region " Command Path "

        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Toe_Offset
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            Hole.UpdateToeOffset(NewToeOffset, RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        ''' <summary>
        ''' Toe offset adds a plane check to the rotation and tilt checks. It sits between the
        ''' RingSet test and the blast test.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then
                Return Errors.NoHole
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf RingEntity.RingSet Is Nothing Then
                Return Errors.NoRingSet
            ElseIf RingEntity.getPlane() Is Nothing Then
                ' getPlane is called only after RingEntity and RingSet are known to be non-null. A
                ' ring that has a RingSet but no plane reports NoPlane even if the hole is also in
                ' a blast.
                Return Errors.NoPlane
            ElseIf Hole.IsInBlast() Then
                Return Errors.InBlast
            ElseIf Hole.Surveyed IsNot Nothing Then
                Return Errors.Surveyed
            ElseIf Hole.IsLocked Then
                Return Errors.Locked
            Else
                Return Errors.None
            End If
        End Function

#End Region

    End Class


    Partial Public Class UpdateHoleToeSpacingNextCommand
        Inherits AbstractHoleCommand



        ''' <summary>
        ''' The neighbouring hole used as the spacing reference. It may be Nothing when
        ''' DistanceToNextHole is NaN, as GetErrorCode allows.
        ''' </summary>
        Private ReadOnly NextHole As Hole
        ''' <summary>
        ''' The requested toe spacing to NextHole. NaN is treated as a special value by GetErrorCode
        ''' and lets NextHole be Nothing.
        ''' </summary>
        Private ReadOnly DistanceToNextHole As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, nextHole As Hole, distanceToNextHole As Double)
            MyBase.New(hole, ringEntity)
            Me.NextHole = nextHole
            Me.DistanceToNextHole = distanceToNextHole
        End Sub

        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Toe_Spacing_Next
            End Get
        End Property


        ''' <summary>
        ''' All arguments to UpdateHoleWithDesiredToeSpacing have been checked by GetErrorCode
        ''' first. RingEntity.RingSet is dereferenced here only after it was found non-null.
        ''' </summary>
        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            ' The fifth argument is the requested distance and the sixth is False. The
            ' previous-hole command passes True there.
            Extensions.HoleExtensions.UpdateHoleWithDesiredToeSpacing(Hole, RingEntity.RingSet, RingEntity, NextHole,
                                                                      DistanceToNextHole, False, False)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        ''' <summary>
        ''' The spacing commands add RingGenerator and PivotingRegion checks to the toe-offset
        ''' checks. These run in order before the neighbour, blast, survey and lock tests.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then
                Return Errors.NoHole
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf RingEntity.RingSet Is Nothing Then
                Return Errors.NoRingSet
            ElseIf RingEntity.getPlane() Is Nothing Then
                Return Errors.NoPlane
            ElseIf RingEntity.RingSet.RingGenerator Is Nothing Then
                Return Errors.NoRingGenerator
            ElseIf RingEntity.PivotingRegion Is Nothing Then
                Return Errors.NoPivotRegion
            ElseIf NextHole Is Nothing AndAlso Not Double.IsNaN(DistanceToNextHole) Then
                Return Errors.NoNextHole
            ElseIf Hole.isInBlast Then
                Return Errors.InBlast
            ElseIf Hole.Surveyed IsNot Nothing Then
                Return Errors.Surveyed
            ElseIf Hole.IsLocked Then
                Return Errors.Locked
            Else
                Return Errors.None
            End If
        End Function

    End Class


    Partial Public Class UpdateHoleToeSpacingPreviousCommand
        Inherits AbstractHoleCommand



        ''' <summary>
        ''' The neighbouring hole on the previous side. Like NextHole, it may be Nothing when the
        ''' distance is NaN.
        ''' </summary>
        Private ReadOnly PreviousHole As Hole
        ''' <summary>
        ''' The requested toe spacing to PreviousHole. NaN lets PreviousHole be Nothing in
        ''' GetErrorCode.
        ''' </summary>
        Private ReadOnly DistanceToPreviousHole As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, previousHole As Hole, distanceToPreviousHole As Double)
            MyBase.New(hole, ringEntity)
            Me.PreviousHole = previousHole
            Me.DistanceToPreviousHole = distanceToPreviousHole
        End Sub

        Protected Overrides ReadOnly Property OperationRequiresReload() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Toe_Spacing_Previous
            End Get
        End Property


        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.General_CanExecuteReturnedFalse)
            ' This is the same call as the next-hole command, except it passes the previous hole,
            ' its distance, and True as the sixth argument.
            Extensions.HoleExtensions.UpdateHoleWithDesiredToeSpacing(Hole, RingEntity.RingSet, RingEntity,
                                                                      PreviousHole, DistanceToPreviousHole, True, False)
        End Sub


        Public Overrides Function CanExecute() As Boolean
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function


        ''' <summary>
        ''' These checks run in the same order as the next-hole command's, differing only in using
        ''' PreviousHole and DistanceToPreviousHole.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then
                Return Errors.NoHole
            ElseIf RingEntity Is Nothing Then
                Return Errors.NoRing
            ElseIf RingEntity.RingSet Is Nothing Then
                Return Errors.NoRingSet
            ElseIf RingEntity.getPlane() Is Nothing Then
                Return Errors.NoPlane
            ElseIf RingEntity.RingSet.RingGenerator Is Nothing Then
                Return Errors.NoRingGenerator
            ElseIf RingEntity.PivotingRegion Is Nothing Then
                Return Errors.NoPivotRegion
            ElseIf PreviousHole Is Nothing AndAlso Not Double.IsNaN(DistanceToPreviousHole) Then
                ' A missing previous hole with a real distance reports the same NoNextHole code as
                ' the next-hole command. Callers cannot tell the two sides apart by this code.
                Return Errors.NoNextHole
            ElseIf Hole.isInBlast Then
                Return Errors.InBlast
            ElseIf Hole.Surveyed IsNot Nothing Then
                Return Errors.Surveyed
            ElseIf Hole.IsLocked Then
                Return Errors.Locked
            Else
                Return Errors.None
            End If
        End Function

    End Class

End Namespace
