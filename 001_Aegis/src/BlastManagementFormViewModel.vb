Imports System.ComponentModel

''' <summary>
''' The state of the blast management window: its interaction object (every blast edit goes
''' through it, so it can be undone), the project's blast management display settings, and what
''' the buttons may do. Closing without OK reverts every edit made in the window; OK keeps them
''' and marks the project changed.
''' </summary>
Public Class BlastManagementFormViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event ActiveRingSetChanged(sender As Object, e As EventArgs)

    Private ReadOnly _project As Project

    Public Sub New(globalSettings As GlobalSettings, project As Project)
        _project = project
        InteractionObject = New BlastManagementFormInteractionObject(project)
        Settings = If(project?.DisplaySettings?.BlastManagement, New BlastManagementFormSettings())
        AddHandler InteractionObject.ActionPerformed, AddressOf OnActionPerformed
        AddHandler InteractionObject.RefreshRequested, AddressOf OnSelectionChanged
        AddHandler InteractionObject.SelectedBlastChanged, AddressOf OnSelectionChanged
        AddHandler InteractionObject.ActiveRingsetChanged, Sub(sender) RaiseEvent ActiveRingSetChanged(Me, EventArgs.Empty)
    End Sub

    Public ReadOnly Property InteractionObject As BlastManagementFormInteractionObject
    Public ReadOnly Property Settings As BlastManagementFormSettings

    Public ReadOnly Property UndoableActionsAvailable As Boolean
        Get
            Return InteractionObject.UndoableActionsAvailable
        End Get
    End Property

    Public ReadOnly Property RedoableActionsAvailable As Boolean
        Get
            Return InteractionObject.RedoableActionsAvailable
        End Get
    End Property

    Public ReadOnly Property SelectedChargesAvailable As Boolean
        Get
            Return InteractionObject.SelectedBlast IsNot Nothing AndAlso InteractionObject.SelectedCharges.Count > 0
        End Get
    End Property

    Public ReadOnly Property BlastsAvailable As Boolean
        Get
            Return InteractionObject.Blasts IsNot Nothing AndAlso InteractionObject.Blasts.Count > 0
        End Get
    End Property

    ''' <summary>The index of the selected blast in the scenario's blasts; -1 for none.</summary>
    Public Property SelectedIndex As Integer
        Get
            If InteractionObject.Blasts Is Nothing OrElse InteractionObject.SelectedBlast Is Nothing Then Return -1
            Return InteractionObject.Blasts.IndexOf(InteractionObject.SelectedBlast)
        End Get
        Set(value As Integer)
            InteractionObject.SelectedBlast = InteractionObject.BlastAtIndex(value)
        End Set
    End Property

    ''' <summary>Tells the bindings that every state may have changed.</summary>
    Public Sub Refresh()
        OnPropertyChanged(String.Empty)
    End Sub

    ''' <summary>Undoes every edit made in the window, the latest first.</summary>
    Public Sub RevertChanges()
        While InteractionObject.UndoableActionsAvailable
            InteractionObject.Undo()
        End While
    End Sub

    ''' <summary>Keeps the edits: a project with edits is marked changed.</summary>
    Public Sub FinalizeChanges()
        If _project IsNot Nothing AndAlso InteractionObject.UndoableActionsAvailable Then _project.IsDirty = True
    End Sub

    ''' <summary>The scenario's active blast is one of its blasts (the first when the active one went), or none.</summary>
    Public Sub UpdateActiveBlasts()
        Dim scenario = InteractionObject.ActiveScenario
        If scenario Is Nothing Then Return
        If scenario.ActiveBlast Is Nothing OrElse Not scenario.Blasts.Contains(scenario.ActiveBlast) Then
            scenario.ActiveBlast = If(scenario.Blasts.Count > 0, scenario.Blasts(0), Nothing)
        End If
    End Sub

    Private Sub OnActionPerformed(sender As Object)
        OnPropertyChanged(NameOf(UndoableActionsAvailable))
        OnPropertyChanged(NameOf(RedoableActionsAvailable))
        OnPropertyChanged(NameOf(BlastsAvailable))
        OnPropertyChanged(NameOf(SelectedChargesAvailable))
    End Sub

    Private Sub OnSelectionChanged(sender As Object)
        OnPropertyChanged(NameOf(SelectedChargesAvailable))
        OnPropertyChanged(NameOf(SelectedIndex))
    End Sub

    Private Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class
