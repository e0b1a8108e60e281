' A Windows Forms test harness that runs a two-step undoable compound command through OK, Apply,
' Cancel and Stop buttons and reports the outcome. Each button handler awaits a view-model action.
' The returned CommandResult then sets _frame_created and decides whether the form closes. The
' closing handler reads that flag to show a success message, or blocks closing while a command is
' busy. The nested view model turns the list selection into failure flags when it builds a
' TestCompoundCommand, whose two sub-commands act on one shared value object: the first writes the
' decimal value, the second multiplies it.
Imports System.ComponentModel
Imports System.Threading
Imports DevComponents.DotNetBar
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Extensions
Imports CalteNor

Public Class TestAbstractCompoundCommandForm

    ''' <summary>
    ''' View model whose actions and state every handler below reads or drives.
    ''' </summary>
    Private _form_vm As CreateAUCCNumberAndConductorsCommandViewModel

    ''' <summary>
    ''' Set True only after a successful OK or Apply and set False on the cancel paths; the closing
    ''' handler shows the success message only while it is True.
    ''' </summary>
    Private _frame_created As Boolean

    Private Sub list_testing_parameters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles list_testing_parameters.SelectedIndexChanged
        ' The list index is stored directly as the enum value, so the list entries must stay in
        ' the same order as CreateAUCCNumberAndConductorsCommandSelectedTestingParameters.
        _form_vm.SelectedTestingParameters = list_testing_parameters.SelectedIndex
    End Sub

    Private Sub FormClosingHandler(sender As Object, e As CancelEventArgs)
        ' While a command is running or undoing, the user is always warned, and the close is
        ' cancelled unless the view model says the form is meant to close anyway.
        If _form_vm.IsCommandBusy Then
            MessageBox.Show(Me, "You cannot close while an AbstractUndoableCommand is being executed or undone.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not _form_vm.IsFormSupposedToClose Then
                e.Cancel = True
            End If
        ElseIf Not e.Cancel AndAlso _frame_created Then
            ' Reached when no command is busy, no other handler has cancelled the close and a frame was created.
            MessageBox.Show(Me, $"A frame associated to this form has been successfully created (ID: {_form_vm.Result}).", "Frame Creation Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' Pushes view-model state onto the controls. If setting SelectedIndex here changes the index
    ''' and re-enters list_testing_parameters_SelectedIndexChanged, the setter sees an equal value
    ''' and raises nothing, which ends the loop.
    ''' </summary>
    Private Sub CompoundCommandViewModelPropertyChangedHandler()
        ProgressBarWithStatus1.Visible = _form_vm.IsProgressBarVisible
        ProgressBarWithStatus1.StatusText = _form_vm.ProgressBarText

        list_testing_parameters.SelectedIndex = _form_vm.SelectedTestingParameters

        list_testing_parameters.Enabled = _form_vm.AreInputsEnabled

        ToolStripStatusLabel1.Text = _form_vm.State
    End Sub

    Private Async Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' CancelAction may return Nothing, which is why it is checked; only a successful cancel
        ' closes the form.
        Dim result As CommandResult = Await _form_vm.CancelAction()

        If result IsNot Nothing AndAlso result.Success Then
            ' Cleared before closing so the closing handler does not report a created frame.
            _frame_created = False
            Me.Close()
        End If
    End Sub

    Private Async Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim result As CommandResult = Await _form_vm.OKAction()

        ' The flag is set before Close, so the closing handler shows the created frame's Result.
        If result.Success Then
            _frame_created = True
            Me.Close()
        Else
            ' Interrupted results are not reported; any other failure shows the command's message,
            ' titled with its name.
            If Not result.Interrupted Then
                MessageBox.Show(Me, result.Message, result.CommandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' A cancelled failure still closes the form, after any error box, without the success
            ' message.
            If result.Cancelled Then
                _frame_created = False
                Me.Close()
            End If
        End If
    End Sub

    Private Async Sub btn_stop_Click(sender As Object, e As EventArgs) Handles btn_stop.Click
        ' The returned result is discarded, so stopping neither closes the form nor changes
        ' _frame_created.
        Await _form_vm.StopAction()
    End Sub

    Private Async Sub btn_apply_Click(sender As Object, e As EventArgs) Handles btn_apply.Click
        Dim result As CommandResult = Await _form_vm.ApplyAction()

        If result.Success Then
            _frame_created = True
            ' Unlike OK, a successful Apply keeps the form open unless the view model marks it as
            ' supposed to close; _frame_created stays True, so a later close still reports
            ' success.
            If _form_vm.IsFormSupposedToClose Then
                Me.Close()
            End If
        Else
            If Not result.Interrupted Then
                MessageBox.Show(Me, result.Message, result.CommandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' Same cancelled-failure handling as in btn_ok_Click.
            If result.Cancelled Then
                _frame_created = False
                Me.Close()
            End If
        End If
    End Sub


    Partial Private Class CreateAUCCNumberAndConductorsCommandViewModel
        Inherits AbstractOkApplyCancelViewModel

        ''' <summary>The test runs the form offers, in the order of its list (the list's index is the value).</summary>
        Public Enum CreateAUCCNumberAndConductorsCommandSelectedTestingParameters
            ''' <summary>
            ''' Test 1 sets none of the failure flags in CreateCommand; Tests 2 to 5 each set
            ''' exactly one.
            ''' </summary>
            Test_1_All_succeed
            Test_2_Undo_fails_but_cancels
            Test_3_Execute_fails_but_cancels
            Test_4_BoTH_FAIL_AND_CANCEL
            Test_5_Undo_fails_but_does_not_cancel
        End Enum

        ''' <summary>
        ''' Each input has a current value and a previous snapshot; UpdatePreviousValues copies
        ''' current into previous, and InputsChanged compares the pairs.
        ''' </summary>
        Private _decimal_value As Double
        Private _previous_decimal_value As Double
        Public Const PROP_DECIMAL_VALUE As String = "DecimalValue"


        Private _multiplication_factor As Double
        Private _previous_multiplication_factor As Double
        Public Const PROP_MULTIPLICATION_FACTOR As String = "MultiplicationFactor"

        ''' <summary>
        ''' Shared value object handed to both sub-commands; Result exposes its Value.
        ''' </summary>
        Private _result As CreateAUCCNumberAndConductorsAtPositionCommand
        Public Const PROP_RESULT As String = "Result"

        Private _selected_testing_parameters As CreateAUCCNumberAndConductorsCommandSelectedTestingParameters
        Private _previous_selected_testing_parameters As CreateAUCCNumberAndConductorsCommandSelectedTestingParameters
        Public Const PROP_SELECTED_TESTING_PARAMETERS As String = "SelectedTestingParameters"

        Public Property DecimalValue() As Double
            Get
                Return _decimal_value
            End Get
            Set
                ' Notifies only when EffectivelyEquals reports a difference, so setting the same
                ' value again raises nothing. Unlike MultiplicationFactor, it notifies with
                ' String.Empty instead of its PROP_ constant.
                If Not _decimal_value.EffectivelyEquals(Value) Then
                    _decimal_value = Value
                    OnPropertyChanged(String.Empty)
                End If
            End Set
        End Property

        Public Property MultiplicationFactor() As Double
            Get
                Return _multiplication_factor
            End Get
            Set
                If Not _multiplication_factor.EffectivelyEquals(Value) Then
                    _multiplication_factor = Value
                    OnPropertyChanged(PROP_MULTIPLICATION_FACTOR)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads the shared object's Value, which command 1 writes and command 2 multiplies; for
        ''' example, DecimalValue 2.5 with factor 4 gives 10 after a full run.
        ''' </summary>
        Public ReadOnly Property Result() As Double
            Get
                Return _result.Value
            End Get
        End Property

        Public Property SelectedTestingParameters() As CreateAUCCNumberAndConductorsCommandSelectedTestingParameters
            Get
                Return _selected_testing_parameters
            End Get
            Set
                ' UpdateProperties is called before the single notification, so handlers run after
                ' that update.
                If _selected_testing_parameters <> Value Then
                    _selected_testing_parameters = Value
                    UpdateProperties()
                    OnPropertyChanged(String.Empty)
                End If
            End Set
        End Property


        ''' <summary>
        ''' After this runs, InputsChanged returns False until one of the three inputs is set to a
        ''' different value.
        ''' </summary>
        Protected Overrides Sub UpdatePreviousValues()
            _previous_decimal_value = _decimal_value
            _previous_selected_testing_parameters = _selected_testing_parameters
            _previous_multiplication_factor = _multiplication_factor
        End Sub

        Public Overrides Function CreateCommand() As AbstractUndoableCommand
            ' Builds a fresh command from the current fields. Each flag is True only for its own
            ' test, in the constructor's parameter order; for example, Test_4 passes only
            ' bothFailAndCancel as True, which makes command 1's undo and command 2's execute
            ' throw.
            Return New TestCompoundCommand(Me._multiplication_factor,
                                           Me._decimal_value,
                                           Me._result,
                                           Me._selected_testing_parameters = CreateAUCCNumberAndConductorsCommandSelectedTestingParameters.Test_2_Undo_fails_but_cancels,
                                           Me._selected_testing_parameters = CreateAUCCNumberAndConductorsCommandSelectedTestingParameters.Test_3_Execute_fails_but_cancels,
                                           Me._selected_testing_parameters = CreateAUCCNumberAndConductorsCommandSelectedTestingParameters.Test_4_BoTH_FAIL_AND_CANCEL,
                                           Me._selected_testing_parameters = CreateAUCCNumberAndConductorsCommandSelectedTestingParameters.Test_5_Undo_fails_but_does_not_cancel)
        End Function

        ''' <summary>
        ''' Undo and execute errors are formatted by the same formatter type.
        ''' </summary>
        Protected Overrides Function GetUndoErrorMessageFormatter() As IErrorCodeMessageFormatter
            Return New CreateAUCCNumberCommandErrorFormatter()
        End Function

        Protected Overrides Function GetExecuteErrorMessageFormatter() As IErrorCodeMessageFormatter
            Return New CreateAUCCNumberCommandErrorFormatter()
        End Function

        Protected Overrides Function IsCurrentCommandValid() As Boolean
            ' Accepts zero and any positive value; for example, -0.5 is rejected, while 0 passes
            ' through EffectivelyZero.
            Return _decimal_value > 0 OrElse _decimal_value.EffectivelyZero
        End Function

        Protected Overrides Function InputsChanged() As Boolean
            ' True when any input differs from its last snapshot; the doubles are compared with
            ' EffectivelyEquals and the enum with <>.
            Return Not _decimal_value.EffectivelyEquals(_previous_decimal_value) OrElse
                   _selected_testing_parameters <> _previous_selected_testing_parameters OrElse
                   Not _multiplication_factor.EffectivelyEquals(_previous_multiplication_factor)
        End Function

        Protected Overrides Function AcceptableExecutionExceptions() As IEnumerable(Of AbstractUndoableCommand.ErrorCodes)
            ' Lists exactly the two codes the sub-commands can produce: the whole-number code from
            ' TestCommand1 and the negative-factor code from TestCommand2.
            Return New AbstractUndoableCommand.ErrorCodes() {AbstractUndoableCommand.ErrorCodes.TestExceptionWithOverriddenErrorMessage,
                                                             AbstractUndoableCommand.ErrorCodes.TestAnotherExecutionExceptionWithDefaultMessage}
        End Function

        Protected Overrides Function GetProgressBarTextWhenUndoingBeforeAnExecution() As String
            Return "This AbstractUndoableCommand cannot be undone for another execution."
        End Function
    End Class

    Private Class TestCompoundCommand
        Inherits AbstractUndoableCompoundCommand

        Private _command_1 As TestCommand1
        Private _command_2 As TestCommand2

        ''' <summary>
        ''' Command 1 writes decimalValue into result, command 2 then multiplies it. The flags pick
        ''' the failure being tested: execute failures are raised by command 2 (so command 1 has to
        ''' be rolled back), undo failures by command 1 (undone last).
        ''' </summary>
        Public Sub New(multiplicationFactor As Double, decimalValue As Double, result As CreateAUCCNumberAndConductorsAtPositionCommand,
                       undoFailsButCancels As Boolean, executeFailsButCancels As Boolean, bothFailAndCancel As Boolean,
                       undoFailsButDoesNotCancel As Boolean)
            ' Command 1 never throws on execute. Its undo throws for Tests 2, 4 and 5, so Test_2
            ' and Test_5 build identical sub-commands.
            _command_1 = New TestCommand1(result, decimalValue, False, undoFailsButCancels OrElse bothFailAndCancel OrElse undoFailsButDoesNotCancel)
            ' Command 2 never throws on undo; its execute throws for Tests 3 and 4.
            _command_2 = New TestCommand2(result, multiplicationFactor, executeFailsButCancels OrElse bothFailAndCancel, False)
            ' Queue order matters: command 2 multiplies whatever command 1 wrote, so command 1
            ' comes first.
            Commands = New Queue(Of AbstractUndoableCommand)({_command_1, _command_2})
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Compound Test Command"
            End Get
        End Property

        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            ' Overload to define all of the errors with the implemented compound command. Because this is a simple test compound command, no other errors need to be defined.
            Dim all_errors As List(Of AbstractUndoableCommand.ErrorCodes)

            ' Returns command 2's codes only when command 1 has none; for example, DecimalValue 3
            ' with factor -2 gives both sub-commands a code, but only
            ' TestExceptionWithOverriddenErrorMessage is returned.
            If _command_1.GetExecutionErrorCodes.Any Then
                all_errors = _command_1.GetExecutionErrorCodes
            ElseIf _command_2.GetExecutionErrorCodes.Any Then
                all_errors = _command_2.GetExecutionErrorCodes
            Else
                all_errors = New List(Of AbstractUndoableCommand.ErrorCodes)
            End If

            Return all_errors
        End Function

        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            ' The compound adds no undo errors of its own.
            Return New List(Of AbstractUndoableCommand.ErrorCodes)
        End Function
    End Class

    Private Class TestCommand1
        Inherits AbstractUndoableCommand

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Test Command 1"
            End Get
        End Property

        ''' <summary>
        ''' TestCompoundCommand always passes False here, so command 1's execute never throws there.
        ''' </summary>
        Private _throw_exception As Boolean
        ''' <summary>
        ''' When True, InternalUndo throws instead of restoring the backup.
        ''' </summary>
        Private _do_not_undo As Boolean
        Private _command_target_value As Double

        Public Sub New(commandObject As CreateAUCCNumberAndConductorsAtPositionCommand, targetValue As Double, throwException As Boolean, doNotUndo As Boolean)
            _command_object = commandObject
            _command_target_value = targetValue
            _throw_exception = throwException
            _do_not_undo = doNotUndo
        End Sub
        Private _command_object As CreateAUCCNumberAndConductorsAtPositionCommand
        Private _state_backup As Double 'Backup variable used to track the value of a private field associated to a UUBaseObject

        Protected Overrides Sub InternalBackup()
            ' Captures the current shared value so InternalUndo can restore it.
            _state_backup = _command_object.Value
        End Sub

        Protected Overrides Sub InternalExecute(Optional ByVal t As CancellationToken = Nothing)
            ' Two blocking 2-second sleeps split the run. Cancellation and the test failure are
            ' checked only between them, so a cancel that arrives during the second sleep is not
            ' seen.
            Thread.Sleep(2000)

            ' Comparing with Nothing compares against the default token, which can never be
            ' cancelled.
            If t <> Nothing Then
                t.ThrowIfCancellationRequested()
            End If

            If _throw_exception Then
                Throw New Exception("TEST EXCEPTION 1 TRIGGER")
            End If

            Thread.Sleep(2000)

            ' Written last, so a throw or a cancellation above leaves Value unchanged.
            _command_object.Value = _command_target_value
        End Sub

        Protected Overrides Sub InternalUndo(Optional ByVal t As CancellationToken = Nothing)
            Thread.Sleep(2000)

            If t <> Nothing Then
                t.ThrowIfCancellationRequested()
            End If

            ' Throws before the restore, so Value keeps the executed result.
            If _do_not_undo Then
                Throw New Exception("TEST EXCEPTION 1 TRIGGER")
            End If

            Thread.Sleep(2000)

            ' Puts back the value saved by InternalBackup.
            _command_object.Value = _state_backup
        End Sub

        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Dim all_errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            ' Flags whole, non-zero targets. 3.0 equals Math.Round(3.0) and is flagged; 2.5 rounds
            ' to 2 under banker's rounding and passes; 0 is excluded by EffectivelyZero.
            If _command_target_value.EffectivelyEquals(Math.Round(_command_target_value)) AndAlso Not _command_target_value.EffectivelyZero Then
                all_errors.Add(AbstractUndoableCommand.ErrorCodes.TestExceptionWithOverriddenErrorMessage)
            End If

            Return all_errors
        End Function

        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Return New List(Of AbstractUndoableCommand.ErrorCodes)
        End Function

    End Class

    Private Class TestCommand2
        Inherits AbstractUndoableCommand

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Test Command 1"
            End Get
        End Property

        Private _throw_exception As Boolean
        ''' <summary>
        ''' TestCompoundCommand always passes False here, so command 2's undo never throws there.
        ''' </summary>
        Private _throw_undo_exception As Boolean
        Private _multiplication_factor As Double

        Public Sub New(commandObject As CreateAUCCNumberAndConductorsAtPositionCommand, multiplicationFactor As Double, throwException As Boolean, throwUndoException As Boolean)
            _command_object = commandObject
            _multiplication_factor = multiplicationFactor
            _throw_exception = throwException
            _throw_undo_exception = throwUndoException
        End Sub
        Private _command_object As CreateAUCCNumberAndConductorsAtPositionCommand
        ''' <summary>
        ''' Holds the value seen by InternalBackup, which InternalUndo writes back.
        ''' </summary>
        Private _state_backup As Double

        Protected Overrides Sub InternalBackup()
            _state_backup = _command_object.Value
        End Sub

        Protected Overrides Sub InternalExecute(Optional ByVal t As CancellationToken = Nothing)
            Thread.Sleep(2000)

            If t <> Nothing Then
                t.ThrowIfCancellationRequested()
            End If

            ' Tests 3 and 4 fail here, after command 1 has already written its value.
            If _throw_exception Then
                Throw New Exception("TEST EXCEPTION 1 TRIGGER")
            End If

            Thread.Sleep(2000)

            ' Multiplies the current shared value; for example, 2.5 written by command 1 with
            ' factor 4 gives 10, and a second run without an undo would give 40.
            _command_object.Value = _command_object.Value * _multiplication_factor
        End Sub

        Protected Overrides Sub InternalUndo(Optional ByVal t As CancellationToken = Nothing)
            Thread.Sleep(2000)

            If t <> Nothing Then
                t.ThrowIfCancellationRequested()
            End If

            If _throw_undo_exception Then
                Throw New Exception("TEST EXCEPTION 1 TRIGGER")
            End If

            Thread.Sleep(2000)

            ' Restores the value saved by InternalBackup, unless the failure check above threw.
            _command_object.Value = _state_backup
        End Sub

        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Dim all_errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            ' Only negative factors are flagged; zero and positive factors pass.
            If _multiplication_factor < 0 Then
                all_errors.Add(AbstractUndoableCommand.ErrorCodes.TestAnotherExecutionExceptionWithDefaultMessage)
            End If

            Return all_errors
        End Function

        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Return New List(Of AbstractUndoableCommand.ErrorCodes)
        End Function
    End Class

    Private Class CreateAUCCNumberCommandErrorFormatter
        Implements IErrorCodeMessageFormatter

        Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
            Get
                ' GetErrorString casts to this same enum type.
                Return GetType(UUBase.AbstractUndoableCommand.ErrorCodes)
            End Get
        End Property

        Public Function GetErrorString(ByVal error_code As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
            Dim str As String

            ' Each of the two test codes gets a fixed message; any other code falls through to the
            ' generic text.
            Select Case CType(error_code, AbstractUndoableCommand.ErrorCodes)

                Case AbstractUndoableCommand.ErrorCodes.TestExceptionWithOverriddenErrorMessage
                    str = "The value of the AUCC is a whole number."

                Case AbstractUndoableCommand.ErrorCodes.TestAnotherExecutionExceptionWithDefaultMessage
                    str = "The value of the AUCC is negative."

                Case Else
                    str = "An unexpected execution error has occurred."

            End Select


            Return str
        End Function
    End Class

    Private Class CreateAUCCNumberAndConductorsAtPositionCommand
        Implements INotifyPropertyChanged

        Private _value As Double
        Public Const PROP_VALUE As String = "Value"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property Value() As Double
            Get
                Return _value
            End Get
            Set
                ' Raises PropertyChanged on every set, even when the value is unchanged, unlike
                ' the view-model setters.
                _value = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROP_VALUE))
            End Set
        End Property

    End Class

End Class
