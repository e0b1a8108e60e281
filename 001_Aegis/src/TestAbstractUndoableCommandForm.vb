' Hosts a test form that drives an undoable command through an OK/Apply/Cancel view model, where
' the tester picks whether execution succeeds, execution throws, or undo throws. The nested view
' model snapshots its inputs and builds a TestAbstractUndoableCommand when asked. It shares one
' TestAbstractUndoableInt instance with that command, so values the command writes show up as the
' view model's Result. The command sleeps, checks cancellation, may throw, and only then writes
' its value, and undo restores the backed-up value the same way. The button handlers await the
' view model's actions and close the form or report errors from the CommandResult, while
' ViewModel_PropertyChanged copies view-model state onto the controls.
Imports System.ComponentModel
Imports System.Threading
Imports CalteNor
Imports UUBase.Extensions

Public Class TestAbstractUndoableCommandForm
    ''' <summary>
    ''' Holds the tester's inputs and supplies the base class with the command, the validity and
    ''' change checks, and the error formatters.
    ''' </summary>
    Private Class TestAbstractUndoableCommandViewModel
        Inherits UUBase.AbstractOkApplyCancelViewModel

        Public Sub New()

        End Sub

        Private _decimal_value As Double
        Private _decimal_value_prev As Double
        Public Const DecimalValuePropertyName As String = "DecimalValue"

        Public Property [DecimalValue] As Double
            Get
                Return _decimal_value
            End Get
            Set(Value As [Double])
                ' Returning early on an effectively equal value avoids raising change
                ' notifications that would only repeat the same refresh.
                If ( _
                    DoubleExtensions.EffectivelyEquals(_decimal_value, Value) _
                    ) Then
                    Return
                End If
                _decimal_value = Value
                ' An empty property name raises one notification for all properties, so every
                ' bound control refreshes together.
                OnPropertyChanged("")
            End Set
        End Property

        Public Const ResultPropertyName As String = "Result"

        Public ReadOnly Property Result As Double
            Get
                ' Reads the instance shared with each created command, so after Apply or undo this
                ' reflects what the command last wrote.
                Return _step_result.Value
            End Get
        End Property

        ''' <summary>
        ''' ViewModel_PropertyChanged and the list handler map this enum to list indexes, so the
        ''' list items must stay in this order: 0, 1, 2.
        ''' </summary>
        Public Enum TestingParameters
            Success
            ExecutionError
            ExecutionError_Cancellation
        End Enum

        Private _testing_parameters As TestingParameters
        Private _testing_parameters_prev As TestingParameters
        Public Const SelectedTestingParametersPropertyName As String = "SelectedTestingParameters"
        Public Property [SelectedTestingParameters] As TestingParameters
            Get
                Return _testing_parameters
            End Get
            Set(Value As TestingParameters)
                If (_testing_parameters = Value) Then
                    Return
                End If
                _testing_parameters = Value
                ' UpdateProperties runs before the change notification, so the handler reads state
                ' the base class has already updated.
                MyBase.UpdateProperties()
                OnPropertyChanged("")
            End Set
        End Property

        Private _step_result As New TestAbstractUndoableCommandForm.TestAbstractUndoableInt

        ''' <summary>
        ''' This snapshot is the baseline InputsChanged compares against, so it must be taken after
        ''' inputs are committed.
        ''' </summary>
        Protected Overrides Sub UpdatePreviousValues()
            _decimal_value_prev = _decimal_value
            _testing_parameters_prev = _testing_parameters
        End Sub

        ''' <summary>
        ''' Success gives (False, False), ExecutionError gives (True, False), and
        ''' ExecutionError_Cancellation gives (False, True), which makes the command throw during
        ''' undo rather than during execute.
        ''' </summary>
        Public Overrides Function CreateCommand() As UUBase.AbstractUndoableCommand
            Return New TestAbstractUndoableCommand(
                _testing_parameters = TestingParameters.ExecutionError,
                _testing_parameters = TestingParameters.ExecutionError_Cancellation,
                _decimal_value, _step_result)
        End Function

        Protected Overrides Function GetUndoErrorMessageFormatter() As UUBase.Commands.IErrorCodeMessageFormatter
            Return New TestAbstractUndoableCommandMessageFormatter()
        End Function

        Protected Overrides Function GetExecuteErrorMessageFormatter() As UUBase.Commands.IErrorCodeMessageFormatter
            Return New TestAbstractUndoableCommandMessageFormatter()
        End Function

        Protected Overrides Function IsCurrentCommandValid() As Boolean
            ' Accepts non-negative values: -2 fails, and 0 passes through EffectivelyZero.
            Return _decimal_value > 0 OrElse DoubleExtensions.EffectivelyZero(_decimal_value)
        End Function

        Protected Overrides Function InputsChanged() As Boolean
            ' Doubles are compared with EffectivelyEquals, so small floating-point differences
            ' from the snapshot do not count as a change.
            Return Not (DoubleExtensions.EffectivelyEquals(_decimal_value, _decimal_value_prev)) OrElse _testing_parameters <> _testing_parameters_prev
        End Function

        Protected Overrides Function AcceptableExecutionExceptions() _
            As IEnumerable(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            ' Lists the same code that GetInternalExecutionErrors reports for a value of 1000.
            Return New UUBase.AbstractUndoableCommand.ErrorCodes() {UUBase.AbstractUndoableCommand.ErrorCodes.TestExceptionWithOverriddenErrorMessage}
        End Function

        Protected Overrides Function GetProgressBarTextWhenUndoingBeforeAnExecution() As String
            Return "Interrupting"
        End Function
    End Class

    ''' <summary>
    ''' Each step sleeps 2 seconds twice, so execute or undo takes about 4 seconds, which leaves
    ''' time to press Stop or try closing the form while the command is busy.
    ''' </summary>
    Private Class TestAbstractUndoableCommand
        Inherits UUBase.AbstractUndoableCommand
        'ABSTRACT-SECTION-START
        Private _throw_exception_when_executing As Boolean
        Private _throw_exception_when_undoing As Boolean

        Public Sub New(ByVal throw_exception_when_executing As Boolean,
                       ByVal throw_exception_when_undoing As Boolean,
                       ByVal value_new As Double, ByRef value As TestAbstractUndoableInt)
            _throw_exception_when_executing = throw_exception_when_executing
            _throw_exception_when_undoing = throw_exception_when_undoing
            _value_new = value_new
            ' The reference type is shared with the view model, so writes through _undoable_int
            ' are visible through its Result.
            _undoable_int = value
            _value_prev = value.Value
        End Sub

        Private _value_new As Double
        Private _undoable_int As TestAbstractUndoableInt
        Private _value_prev As Double

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Test Command"
            End Get
        End Property

        Protected Overloads Overrides Sub InternalBackup()
            ' Refreshes the restore value just before execution, replacing the one captured in the
            ' constructor.
            _value_prev = _undoable_int.Value
        End Sub

        Protected Overloads Overrides Sub InternalExecute(Optional ByVal cancel_token As CancellationToken = Nothing)
            Thread.Sleep(2000)

            ' CancellationToken is a structure, so this compares against the default token and
            ' checks for cancellation only when a real token was passed.
            If (cancel_token <> Nothing) Then
                ' Cancellation is checked only after the first sleep, so a cancel during the
                ' second sleep does not stop the write.
                cancel_token.ThrowIfCancellationRequested()
            End If

            If _throw_exception_when_executing Then
                Throw New Exception("Throw exception when executing")
            End If

            Thread.Sleep(2000)

            ' The value is written last, so a cancellation or exception leaves the shared value
            ' unchanged.
            _undoable_int.Value = _value_new
        End Sub

        Protected Overloads Overrides Sub InternalUndo(Optional ByVal cancel_token As CancellationToken = Nothing)
            Thread.Sleep(2000)

            If (cancel_token <> Nothing) Then
                cancel_token.ThrowIfCancellationRequested()
            End If

            If _throw_exception_when_undoing Then
                Throw New Exception("Throw exception when executing")
            End If

            Thread.Sleep(2000)
            ' Restores the value captured by InternalBackup or the constructor. For example,
            ' executing 5 over 2 and then undoing leaves 2.
            _undoable_int.Value = _value_prev
        End Sub

        Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
            Dim errors As New List(Of ErrorCodes)
            ' A new value of 1000 yields one error code, and 999 yields an empty list. The zero
            ' check cannot fail when the value equals 1000.
            If DoubleExtensions.EffectivelyEquals(_value_new, 1000) _
                AndAlso Not (DoubleExtensions.EffectivelyZero(_value_new)) Then
                errors.Add(ErrorCodes.TestExceptionWithOverriddenErrorMessage)
            End If
            Return errors

        End Function

        Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
            Dim errors As New List(Of ErrorCodes)
            Return errors
        End Function
        'ABSTRACT-SECTION-END
    End Class

    ''' <summary>
    ''' Turns error codes into text by their integer value and falls back to a generic message.
    ''' </summary>
    Private Class TestAbstractUndoableCommandMessageFormatter
        Implements UUBase.Commands.IErrorCodeMessageFormatter

        Public ReadOnly Property ErrorCodeType As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
            Get
                Return GetType(UUBase.AbstractUndoableCommand.ErrorCodes)
            End Get
        End Property
        Public Function GetErrorString(ByVal ErrorCode As [Enum]) As String _
            Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
            Dim Message As String

            ' Converting to Int32 lets any enum be matched by its underlying number.
            Select Case Convert.ToInt32(ErrorCode)

                Case 51
                    Message = "Cannot execute step 1000"

                Case Else
                    Message = "Error Msg not listed"

            End Select
            Return Message
        End Function
    End Class

    ''' <summary>
    ''' A shared, observable value holder that both the command and the view model read and write.
    ''' </summary>
    Private Class TestAbstractUndoableInt
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Occurs when a property value changes.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged

        Public Const ValuePropertyName As String = "Value"

        Private _value As Double
        Public Property [Value] As Double
            Get
                Return _value
            End Get
            Set(Value As Double)
                ' Raises the event on every assignment, even an unchanged one, with an empty name
                ' meaning that all properties changed.
                _value = Value
                RaiseEvent PropertyChanged(Me,
                                           New PropertyChangedEventArgs(
                                               String.Empty))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The view model that every handler reads from and drives.
    ''' </summary>
    Private _view_model As TestAbstractUndoableCommandViewModel

    Private Sub list_testing_parameters_SelectedIndexChanged(
    ByVal sender As Object,
    ByVal e As EventArgs) _
    Handles list_testing_parameters.SelectedIndexChanged
        ' Casts the index straight to the enum, which relies on the list items being in enum
        ' order.
        _view_model.SelectedTestingParameters =
CType(list_testing_parameters.SelectedIndex,
     TestAbstractUndoableCommandViewModel.TestingParameters)
    End Sub

    Private Sub TestAbstractUndoableCommandControl_FormClosing(
    ByVal sender As Object,
    ByVal e As CancelEventArgs)
        ' While a command is running, the close is cancelled unless the view model says the form
        ' should close anyway.
        If _view_model.IsCommandBusy Then
            MessageBox.Show(Me,
                            "Still waiting for command result, try again shortly",
                            "Please wait",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            If Not _view_model.IsFormSupposedToClose Then
                e.Cancel = True
                Return
            End If
        ElseIf Not e.Cancel Then
            ' The Do…Loop While False body runs once and shows the shared value after undo, so a
            ' tester can check that it went back.
            Do
                MessageBox.Show(Me,
                                String.Format("This is after Undo should return to its original value. Currently returns: {0}", _view_model.Result),
                                "Hey Undo",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

            Loop While False
        End If
    End Sub


    ''' <summary>
    ''' Copies view-model state onto the progress bar, the list and the status label on every change
    ''' notification.
    ''' </summary>
    Private Sub ViewModel_PropertyChanged(
    ByVal sender As Object,
    ByVal e As PropertyChangedEventArgs)

        Me.ProgressBarWithStatus1.Visible = Me._view_model.IsProgressBarVisible
        Me.ProgressBarWithStatus1.StatusText = Me._view_model.ProgressBarText

        ' Setting the index raises SelectedIndexChanged, which writes the value back. The setter's
        ' equality check stops that from looping.
        List_testing_parameters.SelectedIndex =
        Me._view_model.SelectedTestingParameters
        List_testing_parameters.Enabled = Me._view_model.AreInputsEnabled
        Me.ToolStripStatusLabel1.Text = _view_model.State

    End Sub

    ''' <summary>
    ''' Closes on success. On failure, shows the message unless the command was interrupted, and
    ''' closes if it was cancelled.
    ''' </summary>
    Private Async Sub btn_ok_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) Handles btn_ok.Click
        Dim taskResult As UUBase.CommandResult = Await _view_model.OKAction()
        If taskResult.Success Then
            Me.Close()
        Else
            If Not taskResult.Interrupted Then
                MessageBox.Show(Me,
                                taskResult.Message,
                                taskResult.CommandName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
            ' Checked separately from Interrupted, so a cancelled result can both show a message
            ' and close the form.
            If taskResult.Cancelled Then
                Me.Close()
            End If
        End If
    End Sub

    Private Async Sub btn_apply_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) Handles btn_apply.Click
        Dim taskResult As UUBase.CommandResult = Await _view_model.ApplyAction()
        If Not taskResult.Success Then
            If Not taskResult.Interrupted Then
                MessageBox.Show(Me,
                                taskResult.Message,
                                taskResult.CommandName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
            If taskResult.Cancelled Then
                Me.Close()
            End If
        ElseIf _view_model.IsFormSupposedToClose Then
            Me.Close()
        End If
    End Sub

    Private Async Sub btn_cancel_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) Handles btn_cancel.Click
        Dim taskResult As UUBase.CommandResult = Await _view_model.CancelAction()
        ' A missing or failed result keeps the form open.
        If ((taskResult Is Nothing) OrElse (Not (taskResult.Success))) Then
            Return
        End If
        Me.Close()
    End Sub

    Private Async Sub btn_stop_Click(
    ByVal sender As Object,
    ByVal e As EventArgs) Handles btn_stop.Click
        ' Asks the view model to stop the running command. Any result is reported through the
        ' awaiting OK or Apply handler.
        Await _view_model.StopAction()
    End Sub

End Class
