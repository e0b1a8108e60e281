Imports System.ComponentModel
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Dialogs

Public Class MoveRings

#Region "Private/Friend Members"

    Public Enum MeasureFrom
        <LocalizableDescription("str_Move_to_End_of_Reference_Line")> MoveToEndOfReferenceLine = 0
        <LocalizableDescription("str_Move_to_Start_of_Reference_Line")> MoveToStartOfReferenceLine
    End Enum

    Private _command As MoveRingsCommand
    Private _isClosing As Boolean  ' Indicates if the panel is currently being closed or not
    Private _applyButtonDisabled As Boolean ' Indicates if the current values have already been applied
    Private _isCancelling As Boolean ' Indicates if the user has clicked the Cancel button

#End Region

#Region "Methods"
    ''' <summary>Moves the chosen rings of the active ring set along its reference line.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub

    Private Sub MoveRings_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.DirectionComboBox.Initialize(GetType(MeasureFrom), MeasureFrom.MoveToEndOfReferenceLine, 0)
        ControlExtensions.Initialize(Me.DistanceInputTextBox, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 3)

        ' Without an active ring set, the tree is left unfilled and no change handlers are
        ' attached.
        If _global?.ActiveProject?.ActiveScenario?.ActiveRingSet Is Nothing Then
            Exit Sub
        End If

        If _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            Me.SelectableRingObjectsTree.UpdateTree(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)
            ' Every ring of the active ring set starts selected.
            Me.SelectableRingObjectsTree.SelectNodes(_global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities.ToArray)
        End If

        Me.SelectableRingObjectsTree.CollapseNonActiveScenariosAndStopes = True
        Me.SelectableRingObjectsTree.AllowSelectionOfAllRings = True
        AddHandler Me.DistanceInputTextBox.PropertyChanged, AddressOf Me.SetApplyButtonTo_Enabled_ValueAvailable
        AddHandler Me.DirectionComboBox.SelectedIndexChanged, AddressOf Me.SetApplyButtonTo_Enabled_DirectionChanged
    End Sub

    ''' <summary>
    ''' Each run first undoes the previous command, so repeated Apply clicks replace the earlier
    ''' move instead of adding to it.
    ''' </summary>
    Private Sub Execute()

        Dim direction As MeasureFrom
        Dim distance As Double
        Dim ringObjects As List(Of RingEntity)

        direction = CType(DirectionComboBox.SelectedEnumValue, MeasureFrom)
        distance = DistanceInputTextBox.BaseValue
        ringObjects = Me.SelectableRingObjectsTree.GetSelectedRings

        If _command IsNot Nothing Then
            _command.Undo()
        End If

        ' Once all these variables are set above, we can now create the command and execute it.
        _command = New MoveRingsCommand(direction, distance, ringObjects)
        _command.Execute()
        Me.SelectableRingObjectsTree.UpdateRingNodes()
    End Sub

    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click

        Execute()
        _applyButtonDisabled = True
        Me.ApplyButton.Enabled = Not _applyButtonDisabled

    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' When the current values have not been applied yet, the move is executed here (Execute
        ' first undoes an earlier applied move); the form closes only if the command reached
        ' Executed status, otherwise it stays open.
        If Not _applyButtonDisabled Then
            Execute()
            If _command.Status <> UUBase.AbstractUndoableCommand.CommandStatus.Executed Then
                Exit Sub
            End If
        End If
        ' Marks this close as confirmed so FormClosing keeps the move without asking.
        _isClosing = True
        Me.Close()
    End Sub

    Private Sub CancelMoveButtonOnClick(sender As Object, e As EventArgs) Handles CancelMoveButton.Click
        _isCancelling = True
        Me.Close()
    End Sub

    Private Sub SetApplyButtonTo_Enabled_ValueAvailable(sender As Object, e As PropertyChangedEventArgs)
        SetApplyButtonTo_Enabled()
    End Sub

    Private Sub SetApplyButtonTo_Enabled_DirectionChanged(sender As Object, e As EventArgs)
        SetApplyButtonTo_Enabled()
    End Sub

    Private Sub SetApplyButtonTo_Enabled() Handles SelectableRingObjectsTree.AfterCheck
        _applyButtonDisabled = False
        ' Any change to distance, direction or checked rings re-enables Apply, but only while at
        ' least one ring is selected.
        Me.ApplyButton.Enabled = Not _applyButtonDisabled AndAlso Me.SelectableRingObjectsTree.GetSelectedRings.Count > 0
    End Sub

    Private Sub MoveRings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close started by the Cancel button prompts; any other close leaves an applied
        ' move in place.
        If Not _isClosing Then ' If not already closing
            If _isCancelling Then
                ' Cleared at once so a later close is not treated as a cancel unless the button is
                ' clicked again.
                _isCancelling = False
                If _command IsNot Nothing AndAlso _command.Status = UUBase.AbstractUndoableCommand.CommandStatus.Executed Then

                    ' The move is undone only on Discard and when the command can still undo;
                    ' otherwise the close is cancelled and the dialog stays open.
                    If CustomMessageBox.ShowDiscardChangesDialog(Me, Localizable.Dialogs.str_Move_Rings).Result = calmeZo.UI.Controls.Modules.ButtonPressed.Discard AndAlso _command.CanUndo() Then
                        _command.Undo()
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
        End If
    End Sub

    Private Function ApplyChanges() As DialogResult

        If _command IsNot Nothing Then

            Return MessageBox.Show(Me.ParentForm, My.Resources.UI_Strings.str_Discard_Changes_Question, My.Resources.UI_Strings.str_Move_Rings, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        End If

        Return DialogResult.Yes

    End Function

    Private Sub OnHelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_MOVE_RINGS_WINDOW)
    End Sub

#End Region

End Class
