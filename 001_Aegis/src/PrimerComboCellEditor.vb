' A SuperGrid combo-box cell editor lets the user pick a primer from a supplied collection, with
' the cell value being the chosen item's facade through ValueMember. Each BeginEdit rebuilds the
' shared item list from that collection and preselects the entry matching the cell's current
' primer. If the cell holds a facade that none of those items equals, a one-edit copy of the list
' with an extra item is bound instead, and EndEdit rebinds the shared list. InitializeContext
' makes the cell read-only when the row model lists the column's property among its read-only
' properties.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports UUBase.Common.Core

Public Class PrimerComboCellEditor
	Inherits GridComboBoxExEditControl

	Public Class InputArguments
		Public ReadOnly Property DatabasePrimers As IEnumerable(Of Primer)
		Public Sub New(databasePrimers As IEnumerable(Of Primer))
			Me.DatabasePrimers = databasePrimers
		End Sub
	End Class

	''' <summary>The column hands the stored primers in through its EditorParams; the cell's value is the chosen item's facade.</summary>
	Public Sub New(arguments As InputArguments)
		' The collection may be Nothing, in which case PopulateComboCellItems does nothing and the
		' list stays as it was.
		databasePrimers = arguments.DatabasePrimers
		comboItems = New BindingList(Of PrimerComboCellEditorItem)
		DisplayMember = PrimerComboCellEditorItem.PI_NAME
		ValueMember = PrimerComboCellEditorItem.PI_PRIMER_FACADE
		' Binding the BindingList once means later Clear/Add calls update the combo without
		' reassigning DataSource.
		DataSource = comboItems
	End Sub

	Dim databasePrimers As IEnumerable(Of Primer)

	Dim comboItems As BindingList(Of PrimerComboCellEditorItem)
	Dim addedFacade As PrimerComboCellEditorItem


	Private Sub PopulateComboCellItems()

		If databasePrimers Is Nothing Then
			Return
		End If

		Dim maybeEnsureFacadePrimer As Primer = Nothing
		Dim maybeAddedItem As PrimerComboCellEditorItem = Nothing

		' Read the cell's primer before clearing, so the matching rebuilt item can be reselected
		' afterwards.
		Dim gridFacade As PrimerComboCellEditorPrimerFacade = TryCast(Me.EditorCell?.Value, PrimerComboCellEditorPrimerFacade)

		If gridFacade?.Primer IsNot Nothing Then
			maybeEnsureFacadePrimer = gridFacade.Primer
		End If

		Me.comboItems.Clear()

		' ToList snapshots the source so each rebuild enumerates it exactly once.
		For Each dPrimer In databasePrimers.ToList()

			Dim added As New PrimerComboCellEditorItem(dPrimer)
			Me.comboItems.Add(added)

			If dPrimer.Equals(maybeEnsureFacadePrimer) Then
				maybeAddedItem = added
			End If

		Next

		' Stays Nothing when no stored primer matches, leaving nothing selected.
		Me.SelectedItem = maybeAddedItem
	End Sub

	Public Overrides Function BeginEdit(selectAll As Boolean) As Boolean

		Me.PopulateComboCellItems()

		Dim maybeFacade = TryCast(Me.EditorCell?.Value, PrimerComboCellEditorPrimerFacade)

		' The facade comparison decides whether the current value would be missing from the
		' choices, for example a primer not found in the store.
		If maybeFacade IsNot Nothing AndAlso Not Me.comboItems.Where(Function(w) w.PrimerFacade.Equals(maybeFacade)).Any() Then

			Me.addedFacade = New PrimerComboCellEditorItem(maybeFacade.Primer) With {.Status = String.Empty}

			' A copy is bound so the extra item never enters comboItems, which the next rebuild
			' clears anyway.
			Dim addedItem = New BindingList(Of PrimerComboCellEditorItem)(Me.comboItems.ToList())
			addedItem.Add(Me.addedFacade)
			Me.DataSource = addedItem

		End If

		Return MyBase.BeginEdit(selectAll)
	End Function


	Public Overrides Function EndEdit() As Boolean

		' Only an edit that bound the extended copy needs the shared list restored.
		If Me.addedFacade IsNot Nothing Then
			Me.addedFacade = Nothing
			Me.DataSource = Me.comboItems
		End If

		Return MyBase.EndEdit()
	End Function


	Public Overrides ReadOnly Property EditorFormattedValue As String
		Get
			' Technicall the item choices shown to the user are all from the database store (this.comboItems)
			' However any addedFacadeCreated by mapping the grid data when no corresponding database is found
			' would be represented as a PrimerFacade rather than a Primer

			Dim gridFacade As PrimerComboCellEditorPrimerFacade = TryCast(Me.EditorCell?.Value, PrimerComboCellEditorPrimerFacade)

			' Text is empty both when the cell value is not a facade and when the facade has no
			' primer.
			Dim databasePrimer As Primer = If(gridFacade?.Primer, Nothing)

			If databasePrimer Is Nothing Then
				Return String.Empty
			Else
				Return gridFacade.Primer.Name
			End If
		End Get
	End Property


	Public Overrides Sub InitializeContext(cell As GridCell, style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
		If cell.GridRow Is Nothing Then
			Return
		End If
		Dim model As IContainReadonlyProperties = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
		If model IsNot Nothing Then
			' Re-evaluated for each cell, so the same editor can be read-only on one row and
			' editable on another.
			cell.ReadOnly = model.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
		End If
		MyBase.InitializeContext(cell, style)
	End Sub

End Class
