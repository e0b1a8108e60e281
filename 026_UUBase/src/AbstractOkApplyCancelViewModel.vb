Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Commands

''' <summary>
''' What an OK, Apply, Cancel or Stop of an AbstractOkApplyCancelViewModel came to. Interrupted: the
''' run was stopped or another was busy, and there is nothing to tell. Cancelled: the dialog is to
''' close without the change.
''' </summary>
Public Class CommandResult

    Public Sub New(success As Boolean, commandName As String, Optional message As String = Nothing,
                   Optional cancelled As Boolean = False, Optional interrupted As Boolean = False)
        Me.Success = success
        Me.CommandName = commandName
        Me.Message = message
        Me.Cancelled = cancelled
        Me.Interrupted = interrupted
    End Sub

    Public ReadOnly Property Success As Boolean
    Public ReadOnly Property CommandName As String
    Public ReadOnly Property Message As String
    Public ReadOnly Property Cancelled As Boolean
    Public ReadOnly Property Interrupted As Boolean

End Class

''' <summary>
''' View model of a dialog with OK, Apply, Cancel and Stop that changes the model through one
''' undoable command, run in the background. Apply undoes the command it ran before, when the inputs
''' changed, and runs the one CreateCommand makes from them; OK applies and asks the dialog to close;
''' Cancel undoes what was applied; Stop cancels the run. A refused command whose codes are all in
''' AcceptableExecutionExceptions leaves the dialog open with its message; any other failure cancels
''' the dialog.
''' </summary>
Public MustInherit Class AbstractOkApplyCancelViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private _executedCommand As AbstractUndoableCommand
    Private _runningCommand As AbstractUndoableCommand
    Private _tokenSource As CancellationTokenSource
    Private _runningTask As Task
    Private _closeRequested As Boolean
    Private _progressBarText As String = String.Empty
    Private _state As String = String.Empty

    Public MustOverride Function CreateCommand() As AbstractUndoableCommand
    ''' <summary>Saves the inputs of the command that ran, for InputsChanged to compare with.</summary>
    Protected MustOverride Sub UpdatePreviousValues()
    Protected MustOverride Function GetUndoErrorMessageFormatter() As IErrorCodeMessageFormatter
    Protected MustOverride Function GetExecuteErrorMessageFormatter() As IErrorCodeMessageFormatter
    Protected MustOverride Function IsCurrentCommandValid() As Boolean
    Protected MustOverride Function InputsChanged() As Boolean
    Protected MustOverride Function AcceptableExecutionExceptions() As IEnumerable(Of AbstractUndoableCommand.ErrorCodes)
    Protected MustOverride Function GetProgressBarTextWhenUndoingBeforeAnExecution() As String

    Public ReadOnly Property IsCommandBusy As Boolean
        Get
            Return _runningTask IsNot Nothing
        End Get
    End Property

    ''' <summary>True once OK or Cancel was asked for: the dialog may close when the run ends.</summary>
    Public ReadOnly Property IsFormSupposedToClose As Boolean
        Get
            Return _closeRequested
        End Get
    End Property

    Public ReadOnly Property IsProgressBarVisible As Boolean
        Get
            Return IsCommandBusy
        End Get
    End Property

    Public ReadOnly Property AreInputsEnabled As Boolean
        Get
            Return Not IsCommandBusy
        End Get
    End Property

    Public ReadOnly Property ProgressBarText As String
        Get
            Return _progressBarText
        End Get
    End Property

    ''' <summary>The status of the last command run, or of the one running.</summary>
    Public ReadOnly Property State As String
        Get
            Return _state
        End Get
    End Property

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>Brings State up to date with the command that ran last.</summary>
    Protected Sub UpdateProperties()
        Dim command = If(_runningCommand, _executedCommand)
        _state = If(command Is Nothing, String.Empty, String.Format("{0}: {1}", command.CommandName, command.Status))
    End Sub

    Public Async Function ApplyAction() As Task(Of CommandResult)
        If IsCommandBusy Then Return New CommandResult(False, String.Empty, interrupted:=True)
        Return Await RunApply()
    End Function

    Public Async Function OKAction() As Task(Of CommandResult)
        If IsCommandBusy Then Return New CommandResult(False, String.Empty, interrupted:=True)
        _closeRequested = True
        Dim result = Await RunApply()
        If Not result.Success AndAlso Not result.Cancelled Then _closeRequested = False
        Return result
    End Function

    ''' <summary>
    ''' Undoes what was applied. While a run is busy it is stopped and Nothing is returned; the
    ''' dialog closes when that run ends cancelled.
    ''' </summary>
    Public Async Function CancelAction() As Task(Of CommandResult)
        _closeRequested = True
        If IsCommandBusy Then
            _tokenSource.Cancel()
            Return Nothing
        End If
        If _executedCommand Is Nothing Then Return New CommandResult(True, String.Empty, cancelled:=True)
        Dim command = _executedCommand
        Dim undoError = Await RunUndo(command, String.Empty)
        If undoError IsNot Nothing Then
            _closeRequested = False
            Return New CommandResult(False, command.CommandName, undoError)
        End If
        _executedCommand = Nothing
        Return New CommandResult(True, command.CommandName, cancelled:=True)
    End Function

    Public Async Function StopAction() As Task
        If Not IsCommandBusy Then Return
        _tokenSource.Cancel()
        Try
            Await _runningTask
        Catch
            ' The run that was stopped reports its own end.
        End Try
    End Function

    Private Async Function RunApply() As Task(Of CommandResult)
        If Not IsCurrentCommandValid() Then
            Return New CommandResult(False, String.Empty,
                GetExecuteErrorMessageFormatter().GetErrorString(AbstractUndoableCommand.ErrorCodes.NewValueInvalid))
        End If
        If _executedCommand IsNot Nothing AndAlso Not InputsChanged() Then
            Return New CommandResult(True, _executedCommand.CommandName)
        End If

        If _executedCommand IsNot Nothing Then
            Dim previous = _executedCommand
            Dim undoError = Await RunUndo(previous, GetProgressBarTextWhenUndoingBeforeAnExecution())
            If undoError IsNot Nothing Then Return New CommandResult(False, previous.CommandName, undoError)
            _executedCommand = Nothing
        End If

        Dim command = CreateCommand()
        Dim failure As Exception = Nothing
        Try
            Await Run(command, command.CommandName, Sub(token) command.Execute(token))
        Catch ex As Exception
            failure = ex
        End Try

        If failure Is Nothing Then
            _executedCommand = command
            UpdatePreviousValues()
            Notify()
            Return New CommandResult(True, command.CommandName)
        End If
        If command.Status = AbstractUndoableCommand.CommandStatus.Cancelled Then
            RollBack(command)
            Return New CommandResult(False, command.CommandName, cancelled:=_closeRequested, interrupted:=True)
        End If

        Dim message = GetExecuteErrorMessageFormatter().GetErrorString(command.GetExecutionErrorCode())
        Dim codes = command.GetExecutionErrorCodes()
        If codes.Count > 0 AndAlso codes.All(Function(code) AcceptableExecutionExceptions().Contains(code)) Then
            Return New CommandResult(False, command.CommandName, message)
        End If
        RollBack(command)
        Return New CommandResult(False, command.CommandName, message, cancelled:=True)
    End Function

    ''' <summary>Undoes what a failed run may have changed already.</summary>
    Private Sub RollBack(command As AbstractUndoableCommand)
        If command.CanUndo() Then
            Try
                command.Undo()
            Catch ex As Exception
                _state = ex.Message
            End Try
        End If
        Notify()
    End Sub

    ''' <summary>Undoes the command in the background; returns the undo message when it fails.</summary>
    Private Async Function RunUndo(command As AbstractUndoableCommand, progressText As String) As Task(Of String)
        Try
            Await Run(command, progressText, Sub(token) command.Undo(token))
            Return Nothing
        Catch ex As Exception
            Return GetUndoErrorMessageFormatter().GetErrorString(command.GetExecutionErrorCode())
        End Try
    End Function

    Private Async Function Run(command As AbstractUndoableCommand, progressText As String, work As Action(Of CancellationToken)) As Task
        _tokenSource = New CancellationTokenSource()
        Dim token = _tokenSource.Token
        _runningCommand = command
        _progressBarText = progressText
        _runningTask = Task.Run(Sub() work(token), token)
        Notify()
        Try
            Await _runningTask
        Finally
            _runningTask = Nothing
            _runningCommand = Nothing
            _progressBarText = String.Empty
            _tokenSource.Dispose()
            Notify()
        End Try
    End Function

    Private Sub Notify()
        UpdateProperties()
        OnPropertyChanged(String.Empty)
    End Sub

End Class
