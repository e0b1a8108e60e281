Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports CalteNor

Partial Public Class ScenarioProperties2

    Inherits ChildFormSuperClass

    Private _scenario As Scenario
    Private _command As UpdateScenarioPropertiesCommand
    Private _CommitChanges As Boolean
    Private _CheckforChanges As Boolean

    ''' <summary>
    ''' The scenario's name, comments and custom variables, changed through one command that is undone unless the
    ''' form is closed with OK; the comments tab comes first when showComments.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario, showComments As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        _scenario = scenario
        _command = New UpdateScenarioPropertiesCommand(scenario)
        txt_scenario_name.Text = scenario.ID
        txtb_description.Text = scenario.Comments
        CustomVariablesControl.SetupVariables(scenario.Variables)
        If showComments Then SuperTabControl.SelectedTab = tab_comments
        _CheckforChanges = True
        AddHandler Me.FormClosing, AddressOf FormIsClosing
        AddHandler Me.HelpButtonClicked, AddressOf help_is_clicked
    End Sub

    Public Sub cancelbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Public Sub okbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click

        'Don't let user click ok if there errors in the custom variable controls
        If Me.CustomVariablesControl.RowsInErrors Then
            If MessageBox.Show(Me.ParentForm, My.Resources.UI_Strings.str_Errors_found_in_variables_control, My.Resources.UI_Strings.str_Errors_found_in_variables_control_title, _
                               Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' Skips the discard prompt in FormIsClosing; the close still undoes the command.
                _CheckforChanges = False
                Me.Close()
                Exit Sub
            Else
                Exit Sub
            End If
        End If

        UpdateCommandWithValuesFromUI()

        ' The dialog closes only on success; any other status keeps it open for correction.
        If _command.Status = UUBase.AbstractUndoableCommand.CommandStatus.SUCCESS Then

            _CommitChanges = True

            Me.Close()
        End If
    End Sub

    Public Sub FormIsClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If _CommitChanges = False Then
            ' the command shouldn't change the document unless the OK button was clicked
            If _CheckforChanges = True AndAlso MessageBeforeQuit() = Windows.Forms.DialogResult.No Then
                ' Keeps the dialog open, and the command is neither re-executed nor undone.
                e.Cancel = True
                Return
            End If
            UpdateCommandWithValuesFromUI()
            ' The command runs once more with the current UI values and is then undone, so closing
            ' without a confirmed OK leaves the document as it was before the dialog opened.
            If _command.CanUndo() Then
                ' undo the command if it has been executed
                _command.Undo()
            End If

        End If

    End Sub

    Private Function MessageBeforeQuit() As Windows.Forms.DialogResult

        If Not CheckForCustomVariableChanges() AndAlso _
            Me.txt_scenario_name.Text = _command.OriginalScenarioName AndAlso _
            Me.txtb_description.Text = _command.OriginalScenarioComments Then

            ' Nothing differs from the originals, so the close goes ahead without asking.
            Return Windows.Forms.DialogResult.Yes
        Else

            Return MessageBox.Show(Me.ParentForm, My.Resources.UI_Strings.str_Discard_changes1, My.Resources.UI_Strings.str_Scenario_Properties, _
                            Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question)
        End If

    End Function

    Private Function CheckForCustomVariableChanges() As Boolean
        ' check for errors
        If Me.CustomVariablesControl.RowsInErrors Then
            ' Rows in error count as a change, so the discard prompt is shown.
            Return True
        End If
        Dim addedSRC = 0

        ' count the variables the user has entered
        Dim utilizedCVs = _
            From s In Me.CustomVariablesControl.Variables _
            Where Not String.IsNullOrWhiteSpace(s.Name)

        ' Rows with a blank or whitespace name are not counted, e.g. 2 originals and 3 named rows
        ' means something changed.
        addedSRC = utilizedCVs.Count()

        ' if original variables != utilized variables, stuff must have changed
        If _command.OriginalVariables.Count <> addedSRC Then
            Return True
        End If

        ' check whether any original variable is missing or changed
        Return _command.OriginalVariables.Any(Function(customVar) Not Me.CustomVariablesControl.Variables.Any(Function(variable) variable.Name = customVar.Name AndAlso variable.Value = customVar.Value))

    End Function

    Private Sub UpdateCommandWithValuesFromUI()

        ' update the command with values from the UI
        Me.CustomVariablesControl.DiscardInvalidRows()
        _command.UpdatedScenarioName = Me.txt_scenario_name.Text
        _command.UpdatedVariables = Me.CustomVariablesControl.Variables
        _command.UpdatedScenarioComments = Me.txtb_description.Text

        Try
            _command.Execute()

        Catch ex As Exception
            Dim errorFormatter As New UpdateScenarioPropertiesCommand.ErrorMessageFormatter
            MessageBox.Show(Me.Parent, errorFormatter.GetErrorString(_command.GetExecutionErrorCode()), _command.CommandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub help_is_clicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SCENARIO_PROPERTIES_WINDOW)
    End Sub

End Class
