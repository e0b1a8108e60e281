Imports UUBase
''' <summary>
''' Adds an existing blast to a scenario as one undoable step; the blast becomes active only when
''' the scenario had no active blast.
''' </summary>
Public Class AddBlastToScenarioCommand
    Inherits AbstractUndoableCommand

    Private myScenario As Scenario
    Private myBlast As Blast
    Private myPreviouslyActivatedBlast As Blast

    Public Sub New()

    End Sub

    ''' <summary>Adds the blast to the scenario; it becomes the active blast when the scenario has none.</summary>
    Public Sub New(blast As Blast, scenario As Scenario)
        myBlast = blast
        myScenario = scenario
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_AddBlast
        End Get
    End Property

    ''' <summary>
    ''' Keeps the scenario's active blast: undo removes the blast this command added and gives that one back.
    ''' </summary>
    Protected Overrides Sub InternalBackup()
        ' Undo gives the scenario back the blast that was active before.
        myPreviouslyActivatedBlast = myScenario.ActiveBlast
    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        myScenario.Blasts.Add(myBlast)
        If myScenario.ActiveBlast Is Nothing Then
            myScenario.ActiveBlast = myBlast
        End If
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        myScenario.Blasts.Remove(myBlast)
        myScenario.ActiveBlast = myPreviouslyActivatedBlast
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)
        If myScenario Is Nothing Then
            ErrorList.Add(ErrorCodes.InvalidScenario) ' No scenario set'
        End If
        If myBlast Is Nothing Then
            ErrorList.Add(ErrorCodes.InvalidBlast) ' No Blast set'
        End If
        ' With no scenario, the null-conditional gives Nothing, which If treats as False, so only
        ' InvalidScenario is reported.
        If myScenario?.Blasts.Contains(myBlast) Then
            ErrorList.Add(ErrorCodes.BlastAlreadyInScenario) ' If found, item already exists in the Scenario'

        End If

        Return ErrorList
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)()
        If myScenario Is Nothing Then
            ErrorList.Add(ErrorCodes.InvalidScenario) ' No scenario set'
        End If
        If myBlast Is Nothing Then
            ErrorList.Add(ErrorCodes.BlastNotInScenario)
        End If
        ' Nothing = False is also Nothing, so a missing scenario is not reported a second time as
        ' BlastNotInScenario.
        If myScenario?.Blasts.Contains(myBlast) = False Then
            ErrorList.Add(ErrorCodes.BlastNotInScenario)
        End If
        Return ErrorList
    End Function

End Class
