Imports System.Threading
Imports UUBase.Commands

''' <summary>
''' Base of the program's undoable commands. Execute runs BeforeExecute, refuses the command when
''' GetInternalExecutionErrors reports any code, takes the backup (InternalBackup) and changes the
''' model (InternalExecute); Undo refuses when GetInternalUndoErrors reports any code and puts the
''' model back (InternalUndo); Redo executes again. Status tells where the command stands.
''' </summary>
Public MustInherit Class AbstractUndoableCommand
    Implements IUndoableCommand

    ''' <summary>
    ''' Where a command stands. SUCCESS is the same state as Executed.
    ''' </summary>
    Public Enum CommandStatus
        NotExecuted
        Executed
        ExecutionFailed
        Undone
        UndoFailed
        Cancelled
        SUCCESS = Executed
    End Enum

    ''' <summary>
    ''' The reasons for which the commands refuse to execute or undo. Unknown stands for a failure
    ''' that no code names.
    ''' </summary>
    Public Enum ErrorCodes
        Unknown = 0
        TestExceptionWithOverriddenErrorMessage = 51
        TestAnotherExecutionExceptionWithDefaultMessage = 52
        AResultingChangeWouldMakeTheHoleLengthGreaterThanTheLongestHoleLength = 100
        AResultingChangeWouldMakeTheHoleLengthLessThanTheSmallestHoleLength
        AddRingCommand_RingAlreadyExists
        BACKUP_NOTFOUND
        BACKUP_RING_ENTITY_MISSING
        BACK_BREAK_LOWER_THAN_DRILLED
        BLAST_ALREADY_LOADED
        BORingEntityBackupNullRing
        BackupErrorSourceRingEntityNotFound
        BackupErrorSourceRingSetNotFound
        BackupErrorSourceScenarioNotFound
        BackupNull
        BlastAlreadyAddedToScenario
        BlastAlreadyInScenario
        BlastCommandSourceProjectNull
        BlastCommandSourceRingSetNull
        BlastCommandSourceScenarioNull
        BlastIsAlreadyContainedInScenarioBlasts
        BlastIsNotContainedInScenarioBlasts
        BlastNotInScenario
        CANNOT_MERGE_BLASTED_RINGS
        CAN_NOT_TRIM_TEMP_OR_SUBHOLE_FOUND_CHARGES
        CHARGES_IN_BLASTED_HOLES
        CHARGES_IN_FROZEN_HOLES
        CHARGES_OVERLAP
        CHARGE_DIAMETER_TOO_SMALL
        CHARGE_DOES_NOT_BELONG_TO_HOLE
        CHARGE_HOLE_MISSING
        CHARGE_IN_THE_WAY
        CHARGE_LARGER_THAN_HOLE
        CHARGE_LENGTH_EXCEEDS_HOLE
        CHARGE_LONGER_THAN_HOLE
        CHARGE_MISSING
        CHARGE_PARAMETER_NOTFOUND
        CHARGE_SMALLER_THAN_MIN_LENGTH
        CONNECTOR_ALREADY_CONTAINS_CHARGE
        CannotUpdateChargesWhenDeckTypeDoesNotExist
        ChargeAlreadyFired
        ChargeCollarBiggerThanCharge
        ChargeCollarDoNotFitsOnMatrix
        ChargeCollarDoesNotExistForDeckType
        ChargeCollarNotValidForNonBottomLoadingCharge
        ChargeCommandChargeCollectionNull
        ChargeCommandChargeHoleNotExist
        ChargeCommandChargeHolesDoNotSameRing
        ChargeCommandChargeInBlast
        ChargeCommandChargeNull
        ChargeCommandDuplicateCharge
        ChargeCommmandReNull
        ChargeDoesntBelongRingEntity
        ChargeHasNoHole
        ChargeIsBase
        ChargeNull
        ChargeNullOrNegativeCollar
        ChargesHaveNoHole
        ChargesNotInRingEntity
        CollarCannotBeNegative
        CommandNotValid
        CommonCommandErrors_NoAddedItems
        CommonCommandErrors_NoProject
        CommonCommandErrors_NoReferenceItem
        CommonCommandErrors_NoRingSet
        CommonCommandErrors_NoScenario
        CommonCommandErrors_RingNotInRingSet
        CommonCommandErrors_RingSetNotInScenario
        CommonCommandErrors_ScenarioNotInProject
        CouldNotFindHole
        DANGLING_RING_IN_COMMAND
        DESIGN_NOT_SELECTED
        DETANDSEQ_NOTFOUND
        DelayNumberNotFound
        DelayOutOfRange
        DetonatorNotDelayNumberCompatible
        DetonatorNotInSHCSlot
        DiameterExceedsLineDistance
        DiameterNotAvailableForSelectedCharges
        DuplicateVariables
        ENTITY_NOTFOUND
        ENTITY_NOT_IN_PARENT
        EXPLOSIVE_NOTFOUND
        EmptyVariableNames
        FailureToCreateNewBlast
        HOLES_ARE_READY_TO_DRILL
        HOLE_NOTFOUND
        HoleNotInProject
        INVALID_BLASTORRINGID
        INVALID_LENGTH
        INVALID_NEW_TOE
        INVALID_RINGCOUNT
        INVALID_RINGSET
        INVALID_STOPE_CUT_CHARGE_ALREADY_EXISTS
        INVALID_TOE_LOCATION
        INVALID_TOE_VALUE
        ITEM_MISSING_LOCATION
        ITEM_NOT_IN_RING
        ITEM_NOT_IN_RING_SUBHOLE
        ITEM_NOT_IN_STOPE_CUT_SUBHOLE
        ITEM_NO_LOC_DETAILS
        InvalidBlast
        InvalidBlastObjectOrdering
        InvalidDelayCache
        InvalidScenario
        InvalidVariables
        KeyNotFound
        LENGTH_TOO_LONG
        MANUALLY_TRIMMED_CHARGES_SELECTED
        MISSING_PRIMARY_RING
        MISSING_SCENARIO_SETTING
        ManualNewToeToBeZeroOrBigger
        MultipleSelectablesFound
        NEW_VALUE_IS_LESS_ZERO
        NO_CHARGE_SELECTED
        NO_EXPLOSIVE_FOR_LOADING
        NO_EXPLOSIVE_WITHOUT_PRIMING_FOUND_CHARGES
        NO_EXPLOSIVE_WITH_PRIMING_FOUND_CHARGES
        NO_HOLES_FOUND
        NO_HOLE_SELECTED
        NO_LOADING_FOUND_NO_PRIMING_CONDITIONS
        NO_LOADING_FOUND_PRIMING_CONDITIONS
        NO_PRIME_LOC_ON_TOE_UPDATE_CHARGES
        NO_VALID_DISTANCE
        NegativeDelay
        NewToeBigerThanLength
        NewToeInvalid
        NewToeMinimumChargeToleranceNotFulFilled
        NewToeToBeZeroOrBigger
        NewValueInvalid
        NoActiveHole
        NoBlast
        NoBlastToRestore
        NoDrill
        NoHole
        NoPrimingPoints
        NoProject
        NoRing
        NoRingSet
        NoScenario
        NoScenarioSelectedForGroupingCommand
        NoSecondaryBlasts
        NoSelectablesFound
        NoSelectablesFoundWithID
        NoSelectionExistsInParent
        NoSelectionForPredicateExecution
        NotOnSameScenario
        NotPyrotechnic
        NullCharge
        NullDelayDictionary
        NullDetonator
        NullElement
        NullException
        NullProjectContent
        OutOfBoundsDelayNumber
        PROJECT_MISSING
        PrimingPointHasNoCachedDelay
        PrimingPointNotValid
        PrimingPointsWithNonPyrotechnicDetonators
        ProjectNotFound
        RINGENTITY_MISSING
        RINGSET_MISSING
        RINGSET_NOTFOUND
        RINGS_EXIST_WHEN_SHOULDNT
        RING_MISSING
        RemoveCommand_NoBinaryReportsCollectionPresent
        RemoveCommand_RingNotInRingSet
        RequestedDiameterForAtLeastOneDeckTypeDoesNotExist
        ResultingDiameterIsNotAllowedValue
        ResultingValueIsNotInAllowedRange
        SCENARIO_MISSING
        SECTIONING_MINIMUM_LENGTH
        SOURCE_RINGENTITY_NOT_IN_RINGSET
        SOURCE_RINGSET_NOT_IN_SCEANRIO
        SOURCE_SCENARIO_NOT_IN_PROJECT
        STOPE_HOLE_START_MIRG
        ScenarioNameCannotBeEmpty
        ScenarioNotFound
        ScenarioRemovedFromProject
        SelectedChargesFromSameRing
        ShorterCharge
        SourceProjectNull
        SourceRingEntityDoesntExistInCurrentRingSet
        SourceRingEntityNull
        SourceRingSetNull
        SourceRingsetDoesntExistinCurrentScenario
        SourceScenarioDoesntExistinCurrentProject
        SourceScenarioNull
        StemToColumnLengthRatioHasBeenExceeded
        TOO_BIG_TRIM_FROM_TOE
        TimeValueIsNegative
        UIString_Error_Assoc
        UIString_Error_Blasted
        UIString_Error_MovementCantBeNegative
        UIString_Error_NoRingSet
    End Enum

    Private _status As CommandStatus = CommandStatus.NotExecuted
    ' True from the backup until the undo: the model may hold this command's change.
    Private _changed As Boolean
    Private _failureCode As ErrorCodes = ErrorCodes.Unknown
    Private _hasFailureCode As Boolean

    Public MustOverride ReadOnly Property CommandName As String Implements ICommand.CommandName

    Public ReadOnly Property Status As CommandStatus
        Get
            Return _status
        End Get
    End Property

    ''' <summary>Saves what InternalUndo needs; runs before each execution from a state not yet changed by this command.</summary>
    Protected MustOverride Sub InternalBackup()
    Protected MustOverride Sub InternalExecute(Optional token As CancellationToken = Nothing)
    Protected MustOverride Sub InternalUndo(Optional token As CancellationToken = Nothing)
    Protected MustOverride Function GetInternalExecutionErrors() As List(Of ErrorCodes)
    Protected MustOverride Function GetInternalUndoErrors() As List(Of ErrorCodes)

    ''' <summary>
    ''' Prepares what the execution checks read. Commands that need no preparation keep this one,
    ''' which prepares nothing.
    ''' </summary>
    Protected Overridable Sub BeforeExecute()
    End Sub

    ''' <summary>The codes that stop the command from executing now; empty when it can run.</summary>
    Public Function GetExecutionErrorCodes() As List(Of ErrorCodes)
        Return If(GetInternalExecutionErrors(), New List(Of ErrorCodes))
    End Function

    ''' <summary>The codes that stop the command from being undone now; empty when it can be.</summary>
    Public Function GetUndoErrorCodes() As List(Of ErrorCodes)
        Return If(GetInternalUndoErrors(), New List(Of ErrorCodes))
    End Function

    ''' <summary>
    ''' The code of the last failed execution or undo, else the first code that stops execution
    ''' now, else Unknown.
    ''' </summary>
    Public Function GetExecutionErrorCode() As ErrorCodes
        If _hasFailureCode Then Return _failureCode
        Dim errors = GetExecutionErrorCodes()
        Return If(errors.Count > 0, errors(0), ErrorCodes.Unknown)
    End Function

    ''' <summary>The first code that stops the undo now, else Unknown.</summary>
    Public Function GetUndoErrorCode() As ErrorCodes
        Dim errors = GetUndoErrorCodes()
        Return If(errors.Count > 0, errors(0), ErrorCodes.Unknown)
    End Function

    ''' <summary>
    ''' The code of the last failure, else the first code that stops execution now; Nothing when
    ''' nothing stops the command.
    ''' </summary>
    Public Function GetErrorCode() As [Enum] Implements ICommand.GetErrorCode
        If _hasFailureCode Then Return _failureCode
        Dim errors = GetExecutionErrorCodes()
        If errors.Count > 0 Then Return errors(0)
        Return Nothing
    End Function

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        BeforeExecute()
        Return GetExecutionErrorCodes().Count = 0
    End Function

    ''' <summary>True when the model may hold the command's change and nothing stops its undo.</summary>
    Public Function CanUndo() As Boolean
        Return _changed AndAlso GetUndoErrorCodes().Count = 0
    End Function

    Public Sub Execute() Implements ICommand.Execute
        Execute(CancellationToken.None)
    End Sub

    ''' <summary>
    ''' Runs the command. Throws when an execution check fails (the model is left as it was), when
    ''' the token is cancelled or when InternalExecute throws; Status and GetErrorCode then tell why.
    ''' Executing again before an undo keeps the first backup, so one Undo returns to the state
    ''' before the first execution, also after a failed run.
    ''' </summary>
    Public Sub Execute(token As CancellationToken)
        _hasFailureCode = False
        BeforeExecute()
        Dim errors = GetExecutionErrorCodes()
        If errors.Count > 0 Then
            Fail(CommandStatus.ExecutionFailed, errors(0))
            Throw New InvalidOperationException(String.Format("{0}: {1}", CommandName, String.Join(", ", errors)))
        End If
        Try
            token.ThrowIfCancellationRequested()
            If Not _changed Then
                InternalBackup()
                _changed = True
            End If
            InternalExecute(token)
            _status = CommandStatus.Executed
        Catch ex As OperationCanceledException
            Fail(CommandStatus.Cancelled, ErrorCodes.Unknown)
            Throw
        Catch
            Fail(CommandStatus.ExecutionFailed, ErrorCodes.Unknown)
            Throw
        End Try
    End Sub

    Public Sub Undo() Implements IUndoableCommand.Undo
        Undo(CancellationToken.None)
    End Sub

    ''' <summary>
    ''' Takes the command's change back. Throws when the command has not run since its last undo,
    ''' when an undo check fails, when the token is cancelled or when InternalUndo throws.
    ''' </summary>
    Public Sub Undo(token As CancellationToken)
        If Not _changed Then
            Throw New InvalidOperationException(String.Format("{0}: {1}", CommandName, _status))
        End If
        _hasFailureCode = False
        Dim errors = GetUndoErrorCodes()
        If errors.Count > 0 Then
            _failureCode = errors(0)
            _hasFailureCode = True
            Throw New InvalidOperationException(String.Format("{0}: {1}", CommandName, String.Join(", ", errors)))
        End If
        Try
            token.ThrowIfCancellationRequested()
            InternalUndo(token)
            _changed = False
            _status = CommandStatus.Undone
        Catch ex As OperationCanceledException
            _failureCode = ErrorCodes.Unknown
            _hasFailureCode = True
            Throw
        Catch
            Fail(CommandStatus.UndoFailed, ErrorCodes.Unknown)
            Throw
        End Try
    End Sub

    ''' <summary>Executes the command again after an undo.</summary>
    Public Sub Redo() Implements IUndoableCommand.Redo
        Execute(CancellationToken.None)
    End Sub

    Private Sub Fail(status As CommandStatus, code As ErrorCodes)
        _status = status
        _failureCode = code
        _hasFailureCode = True
    End Sub

End Class
