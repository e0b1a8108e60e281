' Wraps an edit of a scenario's name, comments and custom variable list as an undoable command.
' The constructor snapshots the scenario's current values and owning project into the Original
' properties. Callers fill the Updated properties, which GetInternalExecutionErrors validates.
' InternalExecute writes the Updated values to the scenario, and InternalUndo writes the snapshot
' back. ErrorMessageFormatter turns the command's error codes into user-facing strings.
Imports System.Threading
Imports UUBase
Imports UUBase.AbstractUndoableCommand.ErrorCodes

Public Class UpdateScenarioPropertiesCommand
    Inherits AbstractUndoableCommand
    Private ReadOnly scenario As Scenario
    ''' <summary>
    ''' Captured during backup rather than read at undo time, so GetInternalUndoErrors can detect
    ''' that the scenario has since left this project.
    ''' </summary>
    Private owningProject As Project

    ''' <summary>
    ''' The scenario's values are backed up at once: its properties window compares them with the scenario before
    ''' anything has run.
    ''' </summary>
    Public Sub New(scenario As Scenario)
        Me.scenario = scenario
        InternalBackup()
    End Sub

    Public Property UpdatedScenarioName As String
    Public Property UpdatedScenarioComments As String
    Public Property UpdatedVariables As ICollection(Of CustomVariable)

    Public Property OriginalScenarioName As String
    Public Property OriginalVariables As ICollection(Of CustomVariable)
    Public Property OriginalScenarioComments As String

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Update_Scenario_Properties
        End Get
    End Property

    ''' <summary>
    ''' If scenario is Nothing, nothing is captured: the Original properties and owningProject stay
    ''' Nothing.
    ''' </summary>
    Protected Overrides Sub InternalBackup()
        If scenario IsNot Nothing Then
            owningProject = scenario.Project
            OriginalScenarioName = scenario.ID
            OriginalScenarioComments = scenario.Comments
            ' The variables are copied into a new list so the backup keeps its contents when
            ' InternalExecute clears scenario.Variables.
            OriginalVariables = New List(Of CustomVariable)
            For Each variable As CustomVariable In scenario.Variables
                OriginalVariables.Add(variable)
            Next
        End If
    End Sub

    Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
        ' The list is cleared first so the result matches UpdatedVariables exactly. A Nothing
        ' UpdatedVariables therefore leaves the scenario with no variables.
        scenario.Variables.Clear()
        If UpdatedVariables IsNot Nothing Then
            For Each variable As CustomVariable In UpdatedVariables
                ' Entries whose names are empty or whitespace are dropped silently instead of
                ' being stored.
                If Not String.IsNullOrWhiteSpace(variable.Name) Then
                    scenario.Variables.Add(variable)
                End If
            Next
        End If
        scenario.ID = UpdatedScenarioName
        scenario.Comments = UpdatedScenarioComments
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)

        Dim errors As List(Of ErrorCodes) = New List(Of ErrorCodes)
        If scenario Is Nothing Then
            errors.Add(ErrorCodes.ScenarioNotFound)
        End If
        If String.IsNullOrWhiteSpace(UpdatedScenarioName) Then
            errors.Add(ErrorCodes.ScenarioNameCannotBeEmpty)
        End If

        If UpdatedVariables IsNot Nothing Then
            ' Only empty names are filtered out here, so whitespace-only names still take part in
            ' the duplicate count.
            Dim validVariables As IEnumerable(Of CustomVariable) = From variable As CustomVariable In UpdatedVariables Where (Not String.IsNullOrEmpty(variable.Name))

            ' Duplicates are found by comparing the count of distinct names, ignoring case, with
            ' the total count. For example, the names "Rate", "rate" and "" leave two names after
            ' filtering but only one distinct name, so DuplicateVariables is added.
            If Not validVariables.Select(Function(variable) variable.Name).Distinct(StringComparer.CurrentCultureIgnoreCase).Count = validVariables.Count Then
                errors.Add(ErrorCodes.DuplicateVariables)
            End If

            ' This checks every entry, including those with empty names. Whether a blank name is
            ' rejected here depends on CustomVariable.IsVariableValid.
            If UpdatedVariables.Any(Function(variable) Not CustomVariable.IsVariableValid(variable.Name)) Then
                errors.Add(ErrorCodes.InvalidVariables)
            End If
        End If

        Return errors
    End Function

    ''' <summary>
    ''' Relies on the backup having run with a non-null scenario, since OriginalVariables is
    ''' otherwise Nothing.
    ''' </summary>
    Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
        scenario.Variables.Clear()
        For Each variable As CustomVariable In OriginalVariables
            scenario.Variables.Add(variable)
        Next
        scenario.ID = OriginalScenarioName
        scenario.Comments = OriginalScenarioComments
    End Sub

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Dim undoErrors As New List(Of ErrorCodes)
        ' When no project was captured, this check is skipped and undo is allowed.
        If owningProject IsNot Nothing AndAlso scenario IsNot Nothing AndAlso Not owningProject.Scenarios.Contains(scenario) Then
            undoErrors.Add(ErrorCodes.ScenarioRemovedFromProject)
        End If
        Return undoErrors
    End Function

    Public Class ErrorMessageFormatter
        Implements UUBase.Commands.IErrorCodeMessageFormatter

        Public ReadOnly Property ErrorCodeType As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
            Get
                Return GetType(ErrorCodes)
            End Get
        End Property

        Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
            Dim errorMessage As String

            ' An undefined numeric value skips the Select and gets the generic unknown-error
            ' message.
            If [Enum].IsDefined(GetType(ErrorCodes), errorCode) Then
                Dim code As ErrorCodes = errorCode
                Select Case code
                    Case ErrorCodes.ProjectNotFound
                        errorMessage = My.Resources.UI_Strings.str_The_source_project_cannot_be_found
                    Case ErrorCodes.ScenarioNotFound
                        errorMessage = My.Resources.UI_Strings.str_The_source_scenario_cannot_be_found
                    Case ErrorCodes.ScenarioRemovedFromProject
                        errorMessage = My.Resources.UI_Strings.str_The_source_scenario_is_no_longer_in_the
                    Case ErrorCodes.ScenarioNameCannotBeEmpty
                        errorMessage = My.Resources.UI_Strings.str_The_scenario_name_cannot_be_empty
                    ' Codes without their own Case arrive here. InvalidVariables matches neither
                    ' comparison below, so it also gets the generic unknown-error text.
                    Case Else

                        If errorCode.Equals(ErrorCodes.EmptyVariableNames) Then
                            errorMessage = My.Resources.UI_Strings.str_Variables_with_empty_names_are_not
                        ElseIf errorCode.Equals(ErrorCodes.DuplicateVariables) Then
                            errorMessage = My.Resources.UI_Strings.str_Multiple_variables_with_the_same_name
                        Else
                            errorMessage = My.Resources.UI_Strings.str_An_unknown_error_occurred_while1
                        End If
                End Select
            Else

                errorMessage = My.Resources.UI_Strings.str_An_unknown_error_occurred_while1
            End If
            Return errorMessage
        End Function

    End Class
End Class
