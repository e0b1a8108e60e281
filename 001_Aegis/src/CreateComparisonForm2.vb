''' <summary>
''' Creates a comparison of the project: a name and the blasts of each side (left and right), picked
''' among the blasts of all scenarios; the comparison is added to the project's comparisons.
''' </summary>
Public Class CreateComparisonForm2
    Inherits ChildFormSuperClass

    Private ReadOnly _name As New TextBox With {.Location = New Point(12, 30), .Width = 456}
    ''' <summary>
    ''' CheckOnClick lets one click toggle a tick. The left and right lists are filled with the same
    ''' items in the same order, so one index names the same blast in both.
    ''' </summary>
    Private ReadOnly _left As New CheckedListBox With {.Location = New Point(12, 80), .Size = New Size(224, 220), .CheckOnClick = True}
    Private ReadOnly _right As New CheckedListBox With {.Location = New Point(244, 80), .Size = New Size(224, 220), .CheckOnClick = True}

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        Text = My.Resources.UI_Strings.str_Create_Comparison_Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(480, 350)
        Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Create_Comparison_Name, .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Create_Comparison_Left, .Location = New Point(12, 62), .AutoSize = True})
        Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Create_Comparison_Right, .Location = New Point(244, 62), .AutoSize = True})
        _name.Text = NewComparisonName()
        For Each scenario In globalSettings.ActiveProject.Scenarios
            For Each blast In scenario.Blasts
                ' One BlastItem is shared by both lists, which is what lets SetSelection walk them
                ' together with a single index i.
                Dim item As New BlastItem(blast)
                _left.Items.Add(item)
                _right.Items.Add(item)
            Next
        Next
        Controls.AddRange({_name, _left, _right})
        Dim okButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_OK, .Location = New Point(312, 312)}
        Dim cancelButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_Cancel, .Location = New Point(393, 312), .DialogResult = DialogResult.Cancel}
        ' The OK button has no DialogResult of its own, so a failed CreateComparison leaves the
        ' dialog open for the user to correct the name or ticks.
        AddHandler okButton.Click, Sub(s, e) If CreateComparison() IsNot Nothing Then Close()
        AddHandler cancelButton.Click, Sub(s, e) Close()
        Controls.AddRange({okButton, cancelButton})
        AcceptButton = okButton
        Me.CancelButton = cancelButton
    End Sub

    Private Class BlastItem
        Public Sub New(blast As Blast)
            Me.Blast = blast
        End Sub
        Public ReadOnly Property Blast As Blast
        Public Overrides Function ToString() As String
            ' With no scenario, the ?. yields Nothing, which String.Format writes as empty, so a
            ' blast with Id B1 shows as " / B1".
            Return String.Format("{0} / {1}", Blast.Scenario?.ID, Blast.Id)
        End Function
    End Class

    Private Function NewComparisonName() As String
        ' The search starts at count plus one and steps up past taken names. For example, with two
        ' comparisons where the name for 3 is already used, 3 is tried and rejected, and 4 is
        ' returned.
        Dim n = _global.ActiveProject.Comparisons.Count + 1
        While _global.ActiveProject.Comparisons.Any(Function(c) c.ID = String.Format(My.Resources.UI_Strings.str_Create_Comparison_Default_Name, n))
            n += 1
        End While
        Return String.Format(My.Resources.UI_Strings.str_Create_Comparison_Default_Name, n)
    End Function

    ''' <summary>Names the comparison and ticks the blasts of each side.</summary>
    Public Sub SetSelection(name As String, left As IEnumerable(Of Blast), right As IEnumerable(Of Blast))
        _name.Text = name
        For i = 0 To _left.Items.Count - 1
            ' Every item is set, not just ticked, so blasts absent from left or right lose an
            ' earlier tick. A blast may end up ticked on both sides.
            _left.SetItemChecked(i, left.Contains(DirectCast(_left.Items(i), BlastItem).Blast))
            _right.SetItemChecked(i, right.Contains(DirectCast(_right.Items(i), BlastItem).Blast))
        Next
    End Sub

    ''' <summary>
    ''' Adds the comparison to the project when it has a name no other comparison has and blasts on
    ''' both sides; otherwise tells the user what is missing and returns Nothing.
    ''' </summary>
    Public Function CreateComparison() As Comparison
        Dim name = _name.Text.Trim()
        ' CheckedItems follow the list order, so each side keeps the scenario and blast order the
        ' lists were filled in.
        Dim left = _left.CheckedItems.Cast(Of BlastItem)().Select(Function(i) i.Blast).ToList()
        Dim right = _right.CheckedItems.Cast(Of BlastItem)().Select(Function(i) i.Blast).ToList()
        Dim problem As String = Nothing
        ' The name test comes first, so when both the name and the blasts are missing, only the
        ' name message is shown.
        If name.Length = 0 OrElse _global.ActiveProject.Comparisons.Any(Function(c) c.ID = name) Then
            problem = My.Resources.UI_Strings.str_Create_Comparison_Name_Needed
        ElseIf left.Count = 0 OrElse right.Count = 0 Then
            problem = My.Resources.UI_Strings.str_Create_Comparison_Blasts_Needed
        End If
        If problem IsNot Nothing Then
            MessageBox.Show(Me, problem, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If
        ' Nothing stops the same blast from being passed in both left and right.
        Dim comparison As New Comparison(name, _global.ActiveProject, left, right)
        _global.ActiveProject.Comparisons.Add(comparison)
        ' The project is flagged as changed only after the comparison is added, never on a
        ' rejected attempt.
        _global.ActiveProject.IsDirty = True
        Return comparison
    End Function

End Class
