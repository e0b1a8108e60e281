' Lets the user choose a project path to become the active ring set's reference line. The combo
' box is filled once, at construction, with the project's AegisPath entries that are not already
' reference lines. Committing a choice stores it in selectedReferenceLine and enables OK. On OK,
' the choice is checked for intersection with the active ring set. If it passes, the old line is
' removed and a rebuilt copy is assigned; otherwise an error is shown.
Imports CalteNor
Imports Aegis.Extensions

Public Class ChangeReferenceLine
    Private selectedReferenceLine As AegisPath

    ''' <summary>Picks another path of the project as the active ring set's reference line.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        fillComboBox()
        ' OK starts disabled because nothing is selected yet; selectionChanged enables it once a
        ' choice is committed.
        okButton.Enabled = False
        AddHandler HelpButtonClicked, AddressOf ChangeAlterReferenceLine_HelpRequested
    End Sub

    Private Sub fillComboBox()

        ' The TypeOf filter runs before the Select lambda, so its AegisPath parameter only
        ' receives paths that passed the type check.
        Dim itemList As IEnumerable(Of ComboBoxDataView(Of AegisPath)) = _global.ActiveProject.CADPaths.Where(Function(path) TypeOf (path) Is AegisPath AndAlso Not _global.ActiveProject.ContainsReferenceLine(CType(path, AegisPath))).Select(Of ComboBoxDataView(Of AegisPath))(Function(path As AegisPath) New ComboBoxDataView(Of AegisPath) With {.Display = path.Id, .Value = path})

        referenceLineSandComboControl.DisplayMember = "Display"
        referenceLineSandComboControl.ValueMember = "Value"
        referenceLineSandComboControl.EnableResizableDropDown = True
        referenceLineSandComboControl.DataSource = itemList.ToList()
        referenceLineSandComboControl.AdjustDropDownWidth()

        ' At construction selectedReferenceLine is still Nothing, so a selection is restored only
        ' if the list is filled again later.
        If selectedReferenceLine IsNot Nothing Then
            referenceLineSandComboControl.SelectedValue = selectedReferenceLine
        End If
    End Sub

    Private Sub selectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles referenceLineSandComboControl.SelectionChangeCommitted
        selectedReferenceLine = CType(CType(referenceLineSandComboControl, System.Windows.Forms.ListControl).SelectedValue, AegisPath)
        ' OK is enabled only while the combo box has a selected item.
        okButton.Enabled = referenceLineSandComboControl.SelectedItem Is Nothing = False
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        If ProjectHelperFunctions.IntersectsReferenceLine(selectedReferenceLine, _global.ActiveProject.ActiveScenario.ActiveRingSet) Then
            ' The current line is captured before the assignment below replaces it, so it can
            ' still be passed to the removal call.
            Dim toRemove As AegisPath = _global.ActiveProject.ActiveScenario.ActiveRingSet.ReferenceLine
            Dim points As New List(Of UUBase.Common.Math.Geometry.Point3)

            ' Each coordinate is copied into a new Point3, so the assigned path gets its own point
            ' list.
            For Each c In selectedReferenceLine.points
                points.Add(New UUBase.Common.Math.Geometry.Point3(c.x, c.y, c.z))
            Next

            Dim path As New AegisPath(points, selectedReferenceLine.color, selectedReferenceLine.Id, selectedReferenceLine.SourceFile)

            _global.ActiveProject.RemoveLineFromCadRingSetReferenceLinePaths(toRemove)
            _global.ActiveProject.ActiveScenario.ActiveRingSet.ReferenceLine = path
            Me.Close()
        Else
            ' OK stays disabled until the user commits another selection.
            okButton.Enabled = False
            MessageBox.Show(Me, My.Resources.UI_Strings.str_The_selected_reference_line_doesn, My.Resources.UI_Strings.str_Aegis_Intersection_Issue, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub ChangeAlterReferenceLine_HelpRequested(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CHANGE_REFERENCE_LINE)
    End Sub
End Class
