' Creates a fresh blast for a scenario and adds it as one undoable step, making it the active
' blast only when the scenario has none. The blast is built on the first execute and kept in
' myBlast, so a later execute adds that same instance again rather than a new one. Undo removes it
' and puts back whichever blast was active just before the add.
Imports UUBase
Public Class AddNewBlastToScenarioCommand
    Inherits AbstractUndoableCommand

    Private myScenario As Scenario
    Private myBlast As Blast
    Private myPreviouslyActivatedBlast As Blast

    Public Sub New()

    End Sub

    ''' <summary>A new blast, named and coloured as the scenario's next one, added to the scenario.</summary>
    Public Sub New(scenario As Scenario)
        myScenario = scenario
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Add new Blast"
        End Get
    End Property

    ''' <summary>
    ''' Left empty: the active blast to restore on undo is captured inside InternalExecute, just
    ''' before the add.
    ''' </summary>
    Protected Overrides Sub InternalBackup()

    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        ' Built only once; when myBlast is already set, its name, colour and parameters stay as
        ' first made.
        If myBlast Is Nothing Then
            myBlast = New Blast(myScenario.GetUniqueBlastName())
            myBlast.Color = myScenario.GetNextBlastColor(Nothing)
            ' The project's sequencing and timing, as the create-blast window gives its new blast.
            myBlast.SequencingParameters = myScenario.Project?.SequencingParameters?.Clone()
            ' With no project, or no parameters on it, the null-conditional chain leaves the value
            ' Nothing.
            myBlast.TimingParameters = myScenario.Project?.TimingParameters?.Clone()
        End If
        myPreviouslyActivatedBlast = myScenario.ActiveBlast
        myScenario.Blasts.Add(myBlast)
        If myScenario.ActiveBlast Is Nothing Then
            myScenario.ActiveBlast = myBlast
        End If
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        myScenario.Blasts.Remove(myBlast)
        myScenario.ActiveBlast = myPreviouslyActivatedBlast
    End Sub

    ''' <summary>
    ''' Only the scenario is checked; the parameterless constructor leaves it Nothing and so yields
    ''' InvalidScenario.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim ErrorList As New List(Of ErrorCodes)
        If myScenario Is Nothing Then
            ErrorList.Add(ErrorCodes.InvalidScenario) ' No scenario set'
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
        If myScenario?.Blasts.Contains(myBlast) = False Then
            ErrorList.Add(ErrorCodes.BlastNotInScenario)
        End If
        Return ErrorList
    End Function

End Class
