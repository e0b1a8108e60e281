' Shows a project hierarchy in an AdvTree control, where a project holds scenarios, each scenario
' holds ring sets and each ring set holds rings, with one node type per level. An UpdateTree
' overload rebuilds the columns and nodes from a project, a scenario or a ring set by recursing
' down through the Get...Node builders. Those builders read IsMetric and
' CollapseNonActiveScenariosAndStopes as they go, so both settings apply only at build time. Ring
' nodes show the ring's reference point in three coordinate columns. Selecting a node records it
' and raises AfterProjectNodeSelected, and PageUp or PageDown then step through sibling ring
' nodes, wrapping at either end.
Imports DevComponents.AdvTree

Partial Public Class LightProjectTree

	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()


		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' Raised from the AfterNodeSelect handler with the selected node as sender, not this tree, and
	''' an argument object that carries no data.
	''' </summary>
	Public Event AfterProjectNodeSelected(ByVal sender As Object, ByVal e As AfterScenarioNodeEventArgs)

#Region "Event Args"
	Public Class AfterScenarioNodeEventArgs : Inherits EventArgs
	End Class
#End Region

	''' <summary>
	''' Represents a node in the Project Tree for Project
	''' </summary>
	Partial Public Class ProjectNode : Inherits Node
		Private m_Project As Project
		Public Sub New(project As Project)
			m_Project = project
			' A project without a header gets a node with no text, because the null-conditional
			' yields Nothing.
			Text = project.Header?.Id
		End Sub
		ReadOnly Property Project() As Project
			Get
				Return m_Project
			End Get
		End Property
	End Class
	''' <summary>
	''' Represents a node in the Project Tree for Scenarios
	''' </summary>
	Partial Public Class ScenarioNode : Inherits Node
		Private m_Scenario As Scenario
		Public Sub New(scenario As Scenario)
			m_Scenario = scenario
			' The scenario's ID becomes the node text, which GetProjectNode compares with the
			' active scenario's ID when deciding what to collapse.
			Text = scenario.ID
		End Sub
		ReadOnly Property Scenario() As Scenario
			Get
				Return m_Scenario
			End Get
		End Property
	End Class
	''' <summary>
	''' Represents a node in the Project Tree for RingSets
	''' </summary>
	Partial Public Class StopeNode : Inherits Node
		Private m_Stope As RingSet
		Public Sub New(ringSet As RingSet)
			m_Stope = ringSet
			' The ring set's ID becomes the node text, which GetScenarioNode compares with the
			' active ring set's ID.
			Text = ringSet.ID
		End Sub
		ReadOnly Property Stope() As RingSet
			Get
				Return m_Stope
			End Get
		End Property
	End Class
	''' <summary>
	''' Represents a node in the Project Tree for Rings
	''' </summary>
	Partial Public Class RingNode : Inherits Node
		Private m_Ring As RingEntity
		Private m_dblRound As UUBase.Common.Math.Rounding
		Private m_blnMetric As Boolean
		Private m_converter As UUBase.Common.Math.Units.LengthConverter

		''' <summary>The ring's row: its name, then its reference point's x, y and z (cells 2 to 4) in metres or feet.</summary>
		Public Sub New(ring As RingEntity, metric As Boolean)
			m_Ring = ring
			m_blnMetric = metric
			m_dblRound = UUBase.Common.Math.Rounding.GetRoundingToNearestThousandth()
			m_converter = New UUBase.Common.Math.Units.LengthConverter()
			Text = ring.Id
			' Cells(4) is written later, so these four cells extend the node's existing cell to
			' cover the five columns from GetColumnHeaders; cell 1 is never filled.
			For i As Integer = 1 To 4
				Cells.Add(New Cell())
			Next
			' Assigned last because the Point setter repaints cells 2 to 4 and needs the cells,
			' the units flag, the rounding and the converter already in place.
			Point = ring.ReferencePoint
		End Sub

		ReadOnly Property Ring() As RingEntity
			Get
				Return m_Ring
			End Get
		End Property
		Private m_Point As UUBase.Common.Math.Geometry.Point3

		''' <summary>
		''' Every assignment, including Nothing, rewrites the three coordinate cells at once.
		''' </summary>
		Property Point() As UUBase.Common.Math.Geometry.Point3
			Get
				Return m_Point
			End Get
			Set(ByVal Value As UUBase.Common.Math.Geometry.Point3)
				m_Point = Value
				RepaintCells()
			End Set
		End Property
		''' <summary>
		''' Called to changed the way the
		''' ring X and Y coordinates are written
		''' when the displayed units change.
		''' </summary>
		Private Sub RepaintCells()
			' A missing point blanks the coordinates instead of failing; otherwise metric shows
			' the stored values and non-metric passes each one through ConvertFromBase before
			' rounding.
			If m_Point Is Nothing Then
				Me.Cells(2).Text = String.Empty
				Me.Cells(3).Text = String.Empty
				Me.Cells(4).Text = String.Empty
			ElseIf m_blnMetric Then
				Me.Cells(2).Text = m_dblRound.RoundToString(m_Point.x)
				Me.Cells(3).Text = m_dblRound.RoundToString(m_Point.y)
				Me.Cells(4).Text = m_dblRound.RoundToString(m_Point.z)
			Else
				Me.Cells(2).Text = m_dblRound.RoundToString(m_converter.ConvertFromBase(m_Point.x))
				Me.Cells(3).Text = m_dblRound.RoundToString(m_converter.ConvertFromBase(m_Point.y))
				Me.Cells(4).Text = m_dblRound.RoundToString(m_converter.ConvertFromBase(m_Point.z))
			End If
		End Sub
	End Class

	''' <summary>
	''' Set only by the selection handler, and read by the paging keys and both ring navigation
	''' methods.
	''' </summary>
	Private m_LastEnteredNode As Node

	Private m_IsMetric As Boolean
	''' <summary>
	''' Read only when ring nodes are built, so a change shows only after the next UpdateTree call.
	''' </summary>
	Property IsMetric() As Boolean
		Get
			Return m_IsMetric
		End Get
		Set(ByVal Value As Boolean)
			m_IsMetric = Value
		End Set
	End Property

	Private m_CollapseNonActiveScenariosAndStopes As Boolean
	''' <summary>
	''' Read while scenario and ring set nodes are built, so a change needs another UpdateTree call
	''' to take effect.
	''' </summary>
	Property CollapseNonActiveScenariosAndStopes() As Boolean
		Get
			Return m_CollapseNonActiveScenariosAndStopes
		End Get
		Set(ByVal Value As Boolean)
			m_CollapseNonActiveScenariosAndStopes = Value
		End Set
	End Property

	''' <summary>
	''' Column order matches RingNode's cell indexes: the name, an unused read-only column, then x,
	''' y and z with numeric integer editors. A fresh list is built on each call.
	''' </summary>
	Private Function GetColumnHeaders() As List(Of DevComponents.AdvTree.ColumnHeader)
		Dim headers As New List(Of DevComponents.AdvTree.ColumnHeader)
		headers.Add(New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Name1) With {.Editable = False})
		headers.Add(New DevComponents.AdvTree.ColumnHeader() With {.Editable = False})
		headers.Add(New DevComponents.AdvTree.ColumnHeader("") With {.Editable = True, .EditorType = eCellEditorType.NumericInteger})
		headers.Add(New DevComponents.AdvTree.ColumnHeader("") With {.Editable = True, .EditorType = eCellEditorType.NumericInteger})
		headers.Add(New DevComponents.AdvTree.ColumnHeader("") With {.Editable = True, .EditorType = eCellEditorType.NumericInteger})
		For Each header As DevComponents.AdvTree.ColumnHeader In headers
			header.Width.AutoSize = True
			header.Width.AutoSizeMinHeader = True
		Next
		Return headers
	End Function

	''' <summary>
	''' Clears everything, re-adds the columns, then builds the hierarchy between BeginUpdate and
	''' EndUpdate; a Nothing project leaves the columns with no nodes.
	''' </summary>
	Public Sub UpdateTree(ByVal project As Project)
		Columns.Clear()
		Nodes.Clear()
		Dim headers = GetColumnHeaders()
		For Each header In headers
			Columns.Add(header)
		Next
		BeginUpdate()
		Dim projectNode As ProjectNode = GetProjectNode(project)
		If projectNode IsNot Nothing Then
			Nodes.Add(projectNode)
		End If
		EndUpdate()
	End Sub

	''' <summary>
	''' Same rebuild as the project overload, with the scenario as the root.
	''' </summary>
	Public Sub UpdateTree(ByVal scenario As Scenario)
		Columns.Clear()
		Nodes.Clear()
		Dim headers = GetColumnHeaders()
		For Each header In headers
			Columns.Add(header)
		Next
		BeginUpdate()
		Dim scenarioNode As ScenarioNode = GetScenarioNode(scenario)
		If scenarioNode IsNot Nothing Then
			Nodes.Add(scenarioNode)
		End If
		EndUpdate()
	End Sub

	''' <summary>
	''' Same rebuild as the project overload, with the ring set as the root.
	''' </summary>
	Public Sub UpdateTree(ByVal ringset As RingSet)
		Columns.Clear()
		Nodes.Clear()
		Dim headers = GetColumnHeaders()
		For Each header In headers
			Columns.Add(header)
		Next
		BeginUpdate()
		Dim stopeNode As StopeNode = GetStopeNode(ringset)
		If stopeNode IsNot Nothing Then
			Nodes.Add(stopeNode)
		End If
		EndUpdate()
	End Sub

	''' <summary>
	''' Remembers the selected node and triggers the <see cref="AfterProjectNodeSelected"/> event.
	''' </summary>
	Private Sub TreeProject_AfterNodeSelect(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeNodeEventArgs) Handles Me.AfterNodeSelect
		m_LastEnteredNode = e.Node
		RaiseEvent AfterProjectNodeSelected(e.Node, New AfterScenarioNodeEventArgs())
	End Sub

	Private Function GetProjectNode(ByVal project As Project) As ProjectNode
		If project Is Nothing Then
			Return Nothing
		End If
		Dim node As New ProjectNode(project)
		If project.Scenarios IsNot Nothing AndAlso project.Scenarios.Count > 0 Then
			For Each childScenario As Scenario In project.Scenarios
				Dim scenarioNode As ScenarioNode = GetScenarioNode(childScenario)
				If scenarioNode IsNot Nothing Then
					node.Nodes.Add(scenarioNode)
				End If
				' With the flag set and an active scenario present, a node whose text differs from
				' the active ID under case-sensitive String.Compare is collapsed. For example,
				' with scenarios A, B and C and B active, A and C collapse, and any duplicates of
				' B are left as built.
				If scenarioNode IsNot Nothing AndAlso project.ActiveScenario IsNot Nothing AndAlso CollapseNonActiveScenariosAndStopes AndAlso String.Compare(project.ActiveScenario.ID, scenarioNode.Text) <> 0 Then
					scenarioNode.Collapse()
				End If
			Next
		End If
		Return node
	End Function

	Private Function GetScenarioNode(ByVal scenario As Scenario) As ScenarioNode
		If scenario Is Nothing Then
			Return Nothing
		End If
		Dim node As New ScenarioNode(scenario)
		' A Nothing or empty RingSets list yields a scenario node with no children.
		If scenario.RingSets IsNot Nothing AndAlso scenario.RingSets.Count > 0 Then
			For Each childRingSet As RingSet In scenario.RingSets
				Dim stopeNode As StopeNode = GetStopeNode(childRingSet)
				If stopeNode IsNot Nothing Then
					node.Nodes.Add(stopeNode)
				End If
				' Same collapse rule as for scenarios, using the scenario's ActiveRingSet ID.
				If stopeNode IsNot Nothing AndAlso scenario.ActiveRingSet IsNot Nothing AndAlso CollapseNonActiveScenariosAndStopes AndAlso String.Compare(scenario.ActiveRingSet.ID, stopeNode.Text) <> 0 Then
					stopeNode.Collapse()
				End If
			Next
		End If
		Return node
	End Function

	Private Function GetStopeNode(ByVal ringset As RingSet) As StopeNode
		If ringset Is Nothing Then
			Return Nothing
		End If
		Dim node As New StopeNode(ringset)
		If ringset.RingEntities IsNot Nothing AndAlso ringset.RingEntities.Count > 0 Then
			For Each ring As RingEntity In ringset.RingEntities
				Dim ringNode As RingNode = GetRingNode(ring)
				If ringNode IsNot Nothing Then
					node.Nodes.Add(ringNode)
				End If
			Next
		End If
		Return node
	End Function

	Private Function GetRingNode(ByVal ring As RingEntity) As RingNode
		If ring Is Nothing Then
			Return Nothing
		End If
		' Passes the tree's current IsMetric, which fixes this node's unit display at build time.
		Return New RingNode(ring, IsMetric)
	End Function

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		' Paging is intercepted only when a ring node was the last one selected, and returning
		' True consumes the key. Keys pressed with modifiers carry extra bits in keyData, so they
		' fall through to the base handling.
		If m_LastEnteredNode IsNot Nothing AndAlso TypeOf m_LastEnteredNode Is RingNode Then
			If keyData = Keys.PageUp Then
				SelectPreviousRingNode()
				Return True
			ElseIf keyData = Keys.PageDown Then
				SelectNextRingNode()
				Return True
			End If
		End If
		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

	Public Sub SelectNextRingNode()
		If m_LastEnteredNode Is Nothing Then
			Exit Sub
		End If
		' Steps to the next sibling and wraps to the parent's first child after the last one; with
		' rings R1, R2 and R3 and R3 selected, R1 is selected next.
		Dim nextNode As Node = m_LastEnteredNode.NextNode
		If nextNode Is Nothing Then
			nextNode = m_LastEnteredNode.Parent.Nodes(0)
		End If
		SelectedNode = nextNode
	End Sub

	Public Sub SelectPreviousRingNode()
		If m_LastEnteredNode Is Nothing Then
			Exit Sub
		End If
		Dim previousNode As Node = m_LastEnteredNode.PrevNode
		If previousNode Is Nothing Then
			' Before the first sibling it wraps to the last, so with three rings the index is 3 -
			' 1 = 2.
			previousNode = m_LastEnteredNode.Parent.Nodes(m_LastEnteredNode.Parent.Nodes.Count - 1)
		End If
		SelectedNode = previousNode
	End Sub
End Class
