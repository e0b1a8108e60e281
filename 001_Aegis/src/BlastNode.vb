' Shows a Blast as a selectable, deletable project-tree node inside its Scenario, with one child
' per binary report plus one child for the break mesh or the scalar field. The constructor builds
' the children and subscribes to the blast and its report collection, so the children follow the
' blast's contents. Delete rights and most menu actions depend on the owning project's
' GlobalSettings.ReadOnlyMode, and a missing project or missing settings counts as read-only.
' Active and Enabled read the scenario's ActiveBlast and the project's ActiveScenario, and the
' Active setter writes that scenario's ActiveBlast.
Option Explicit On
Option Strict On

Imports UUBase.Blasting.Core

Imports ProjectTree.NodeClass

Public Class BlastNode

    Inherits BlastTreeNode

    ''' <summary>
    ''' Owning scenario. Active, AllowDelete and Actions treat a Nothing scenario, project or
    ''' settings as inactive or read-only.
    ''' </summary>
    Private _scenario As Scenario
    Public ReadOnly Property Scenario As Scenario
        Get
            Return _scenario
        End Get
    End Property

    ''' <summary>
    ''' The wrapped blast, also given to the base constructor. ReferenceObject and the Blast
    ''' property both return it.
    ''' </summary>
    Private _blast As Blast

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _blast
        End Get
    End Property

    Public Sub New(blast As Blast, scenario As Scenario)

        MyBase.New(blast)
        _scenario = scenario
        _blast = blast

        ' Children are built from the blast's state, and again when its break mesh, field or reports change.
        UpdateBreakMeshChildNodes()
        ' Other property names are filtered out, so changes such as visibility do not rebuild the
        ' children.
        AddHandler blast.PropertyChanged, Sub(sender, e) If e.PropertyName = Blast.BREAK_MESH_PROPERTY_IDENTIFIER OrElse e.PropertyName = Blast.FIELD_PROPERTY_IDENTIFIER Then UpdateBreakMeshChildNodes()
        AddHandler blast.BinaryReports.CollectionChanged, Sub() UpdateBreakMeshChildNodes()

    End Sub

    ''' <summary>
    ''' Rebuilds from scratch. It clears every child, adds a ReportNode for each binary report in
    ''' collection order, then adds at most one geometry node, so new node objects replace the old
    ''' ones on every rebuild.
    ''' </summary>
    Private Sub UpdateBreakMeshChildNodes()

        Me.clearChildren()

        For Each binaryReport As BinaryReport In _blast.BinaryReports

            Me.add(New ReportNode(binaryReport, _blast))

        Next

        ' The break mesh wins over the field. For example, two reports plus both a mesh and a
        ' field give three children: two ReportNodes, then a BreakMeshNode. With neither a mesh
        ' nor a field, only report nodes remain.
        If _blast.BreakMesh IsNot Nothing Then

            Me.add(New BreakMeshNode(_blast.BreakMesh, _blast))

        ElseIf _blast.Field IsNot Nothing Then

            Me.add(New ScalarFieldEntityNode(_blast.Field, _blast))

        End If

    End Sub

    Public ReadOnly Property Blast As Blast
        Get
            Return _blast
        End Get
    End Property

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            ' The null-conditional chain turns any missing scenario, project or settings into
            ' True, and OrElse then skips the second dereference.
            Dim projectIsNull As Boolean = _scenario?.Project?.GlobalSettings Is Nothing
            Return Not (projectIsNull OrElse _scenario.Project.GlobalSettings.ReadOnlyMode)
        End Get
    End Property

    Public Overrides ReadOnly Property AllowTransparent As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub Delete()
        ' The parameterless Delete always asks for confirmation.
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)

        ' Button2 makes No the default, so pressing Enter cancels. When confirm_delete is False
        ' the dialog is skipped.
        If confirm_delete AndAlso System.Windows.Forms.MessageBox.Show(
            String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the, _blast.Id),
            My.Resources.UI_Strings.str_Aegis_Delete_Active_Blast,
            System.Windows.Forms.MessageBoxButtons.YesNo,
            System.Windows.Forms.MessageBoxIcon.Exclamation,
            System.Windows.Forms.MessageBoxDefaultButton.Button2
        ) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Matches by reference identity against NodeObject, not by Equals. The query is deferred,
        ' so Count and the (0) index each evaluate it again over _scenario.Blasts.
        Dim blastsOnScenario = From bl As Blast In _scenario.Blasts
                               Where bl Is Me.NodeObject

        ' Only an exact single match is deleted. A blast that is absent, or present twice, is left
        ' in place.
        If blastsOnScenario.Count = 1 Then

            If _scenario.Blasts.Contains(blastsOnScenario(0)) Then

                ' The active blast is cleared before DeleteBlast, so the scenario is not left
                ' pointing at the removed blast.
                If blastsOnScenario(0).Equals(_scenario.ActiveBlast) Then
                    _scenario.ActiveBlast = Nothing
                End If

            End If

            _scenario.DeleteBlast(blastsOnScenario(0))
        End If

    End Sub

    Public Overrides Property Id As String
        Get
            ' Id reads and writes the base NodeObject's Id rather than _blast.
            Return MyBase.NodeObject.Id
        End Get
        Set(value As String)
            MyBase.NodeObject.Id = value
        End Set
    End Property

    ''' <summary>
    ''' Labels come from localized resources. Each action passes the same string as both its first
    ''' and second argument.
    ''' </summary>
    Public Shared ReadOnly EDIT_BLAST_COMMAND As String = My.Resources.UI_Strings.str_EditBlastDeprecated
    Public Shared ReadOnly ANALYZE_COMMAND As String = My.Resources.UI_Strings.str_Analyze
    Public Shared ReadOnly ISOSURFACE_COMMAND As String = My.Resources.UI_Strings.str_Generate_Isosurface
    Public Shared ReadOnly PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties
    Public Shared ReadOnly MERGE_BLAST_COMMAND As String = My.Resources.UI_Strings.str_Merge

    Public Overrides ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of ISupportsActions.Action)
        Get
            Dim projectIsNullOrReadOnly As Boolean = _scenario?.Project?.GlobalSettings Is Nothing OrElse _scenario.Project.GlobalSettings.ReadOnlyMode

            ' The order is isosurface, merge, edit, properties. Merge also needs more than one
            ' blast in _blast.Scenario, so a writable project with a single blast leaves Merge
            ' disabled. Properties is always enabled and uses a fixed icon.
            Dim actionList = New List(Of ISupportsActions.Action) From {
                New ISupportsActions.Action(ISOSURFACE_COMMAND, ISOSURFACE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Not projectIsNullOrReadOnly), Not projectIsNullOrReadOnly, False),
                New ISupportsActions.Action(MERGE_BLAST_COMMAND, MERGE_BLAST_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Not projectIsNullOrReadOnly), _blast.Scenario.Blasts.Count > 1 AndAlso Not projectIsNullOrReadOnly, False),
                New ISupportsActions.Action(EDIT_BLAST_COMMAND, EDIT_BLAST_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Not projectIsNullOrReadOnly), Not projectIsNullOrReadOnly, False),
                New ISupportsActions.Action(PROPERTIES_COMMAND, PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False)}
            Return actionList
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Dim isEnabled As Boolean
            ' Enabled is True only when this scenario is the project's active scenario and the
            ' blast is visible. isEnabled starts as False, so every other case returns False.
            If Me._scenario.Project.ActiveScenario Is Me._scenario Then
                If Me._blast.Visible Then
                    isEnabled = True
                End If
            Else
                isEnabled = False
            End If
            Return isEnabled
        End Get
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return Me._blast.Visible
        End Get
        Set(value As Boolean)
            Me._blast.Visible = value
        End Set
    End Property

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()
        ' The node's selection is copied onto the break mesh after the base handler runs. A field
        ' child gets no such update.
        If Me._blast.BreakMesh IsNot Nothing Then
            Me._blast.BreakMesh.Selected = Me.Selected
        End If
    End Sub

    Public Overrides Property Active As Boolean
        Get
            If Me._scenario Is Nothing OrElse Me._scenario.Project.ActiveScenario Is Nothing Then
                Return False
            Else
                ' This reads the active scenario's ActiveBlast, not _scenario's, so a blast in an
                ' inactive scenario reports False unless that exact blast object is active there.
                Return Me._scenario.Project.ActiveScenario.ActiveBlast Is Me._blast
            End If
        End Get
        Set(value As Boolean)
            ' True makes this blast the scenario's active blast. False clears the active blast when
            ' it is this blast.
            If Me._scenario IsNot Nothing Then
                If value Then
                    Me._scenario.ActiveBlast = Me._blast
                ElseIf Me._scenario.ActiveBlast Is Me._blast Then
                    Me._scenario.ActiveBlast = Nothing
                End If
            End If
        End Set
    End Property

End Class
