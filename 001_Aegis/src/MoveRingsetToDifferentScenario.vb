''' <summary>
''' Moves a ring set to another scenario of the project: the scenario is picked from a list and the
''' ring set leaves its own scenario's ring sets for those of the one picked.
''' </summary>
Public Class MoveRingsetToDifferentScenario
    Inherits ChildFormSuperClass

    Private ReadOnly _ringSet As RingSet
    Private ReadOnly _scenarios As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 32), .Width = 276}

    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        MyBase.New(globalSettings)
        _ringSet = ringSet
        Text = String.Format(My.Resources.UI_Strings.str_Move_Ring_Set_Title, ringSet.ID)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(300, 110)
        Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Move_Ring_Set_To, .Location = New Point(12, 12), .AutoSize = True})
        For Each scenario In OtherScenarios
            _scenarios.Items.Add(New DevComponents.Editors.ComboItem(scenario.ID) With {.Tag = scenario})
        Next
        If _scenarios.Items.Count > 0 Then _scenarios.SelectedIndex = 0
        Controls.Add(_scenarios)
        Dim okButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_OK, .Location = New Point(132, 72), .DialogResult = DialogResult.OK}
        Dim cancelButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_Cancel, .Location = New Point(213, 72), .DialogResult = DialogResult.Cancel}
        AddHandler okButton.Click, Sub(s, e)
                                       Dim target = TryCast(TryCast(_scenarios.SelectedItem, DevComponents.Editors.ComboItem)?.Tag, Scenario)
                                       If target IsNot Nothing Then MoveTo(target)
                                       Close()
                                   End Sub
        AddHandler cancelButton.Click, Sub(s, e) Close()
        Controls.AddRange({okButton, cancelButton})
        AcceptButton = okButton
        Me.CancelButton = cancelButton
    End Sub

    Private ReadOnly Property OtherScenarios As IEnumerable(Of Scenario)
        Get
            Return _global.ActiveProject.Scenarios.Where(Function(s) s IsNot _ringSet.Scenario)
        End Get
    End Property

    ''' <summary>
    ''' The ring set can go to another scenario when there is one and none of its rings belongs to a
    ''' blast of its scenario (the user is told why otherwise).
    ''' </summary>
    Public Function CanTransferRingSet() As Boolean
        If Not OtherScenarios.Any() Then
            MessageBox.Show(_owner, My.Resources.UI_Strings.str_Move_Ring_Set_No_Scenario, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If _ringSet.RingEntities.Any(Function(ring) RingEntityAccessors.RingAssociatedWithBlast(ring)) Then
            MessageBox.Show(_owner, My.Resources.UI_Strings.str_Ring_set_is_associated_with_blast, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Moves the ring set into the target scenario's ring sets, as its active ring set.</summary>
    Public Sub MoveTo(target As Scenario)
        Dim source = _ringSet.Scenario
        If source IsNot Nothing Then source.RingSets.Remove(_ringSet)
        target.RingSets.Add(_ringSet)
        _ringSet.Scenario = target
        target.ActiveRingSet = _ringSet
        _global.ActiveProject.IsDirty = True
    End Sub

End Class
