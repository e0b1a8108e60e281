' Builds the main form's item grids for mines, explosives, primers, rocks, detonators and drill
' rigs, and opens or closes one document tab per item the user picks. Each Setup method adds
' columns and routes the grid's BeforeEdit event to one shared handler. That handler cancels the
' in-place edit and calls the OpenItemForm overload that matches the item's runtime type. Every
' OpenItemForm overload first asks ActivateOpenDocument whether a tab of that form type already
' shows the same object, and builds a new form only when none is focused. The CloseItemForm
' overloads map each item type to the same form type and search the dock bars the same way to
' close the matching tab.
Imports Aegis.UI.ExtensionMethods
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.Controls
Imports Stroma.Grid
Imports UUBase.Data.Core.Files

Namespace DBAdmin
Partial Public Class MainForm
	Inherits ChildFormSuperClass
#Region " Windows Form Designer generated code "


#End Region
	''' <summary>
	''' Provides the supplier list passed to the explosive form when it is built.
	''' </summary>
	Dim compressedRepository As CompressedFlatFileRepositoryService
	''' <summary>
	''' StringAlignment is an enum, so each column takes the value these fields hold when its Setup
	''' method runs; assign them before the Setup calls. Left unset, they stay at their default,
	''' Near.
	''' </summary>
	Private headerAlignment As StringAlignment
	Private numberAlignment As StringAlignment
	Private textAlignment As StringAlignment

	''' <summary>
	''' The mines grid gets only ID and Name columns and, unlike the other grids, sets no sort.
	''' </summary>
	Private Sub SetupMinesGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		' AddHandler attaches again on every call, so running a Setup method twice on one grid
		' makes OnGridBeforeEdit run twice per edit.
		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, UUBase.Data.Core.MineField.ID, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Data.Core.MineField.Name, True, True, headerAlignment, textAlignment, True)
	End Sub

	Private Sub SetupExplosivesGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, UUBase.Data.Core.Explosive.ID, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Data.Core.Explosive.Name, True, True, headerAlignment, textAlignment, True)
		' Density values are rounded to the nearest 0.01 and pass through a converter between
		' grams per cubic centimetre and kilograms per cubic metre.
		grid.AddUnitBindingColumn(My.Resources.UI_Strings.str_Density, UUBase.Data.Core.Explosive.Density, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01), New UUBase.Common.Math.Units.DensityConverter(UUBase.Common.Math.Units.Density.unit.GramsPerCubicCentimetre, UUBase.Common.Math.Units.Density.unit.KilogramsPerCubicMetre), True, False, headerAlignment, numberAlignment, True, False)
		' The width is set by the binding key, so this must come after the Density column has been
		' added.
		grid.AdjustColumnWidth(UUBase.Data.Core.Explosive.Density, 50)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Supplier, UUBase.Data.Core.Explosive.Supplier, True, True, headerAlignment, textAlignment, True)
		' Index 1 counts positions in the order the columns were added above, so it points at
		' Name. Inserting a column before Name changes which column drives the sort.
		grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
	End Sub

	Private Sub SetupPrimersGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, UUBase.Data.Core.Primer.ID, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Data.Core.Primer.Name, True, True, headerAlignment, textAlignment, True)
		grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
	End Sub

	Private Sub SetupRocksGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, UUBase.Data.Core.Rock.ID, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Data.Core.Rock.Name, True, False, headerAlignment, textAlignment, True)

		' Weights are rounded to the nearest 0.1 and pass through a kilograms/tonnes converter.
		grid.AddUnitBindingColumn(My.Resources.UI_Strings.str_Weight, UUBase.Data.Core.Rock.Weight, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.1), New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.Kilograms, UUBase.Common.Math.Units.Weight.unit.Tonnes), True, True, headerAlignment, numberAlignment, True, False)

		grid.AddBindingColumn(My.Resources.UI_Strings.str_Supplier, UUBase.Data.Core.Rock.Supplier, True, True, headerAlignment, textAlignment, True)
		grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
	End Sub

	Private Sub SetupDetonatorsGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, UUBase.Data.Core.Detonator.ID, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, UUBase.Data.Core.Detonator.Name, True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Supplier, UUBase.Data.Core.Detonator.Supplier, True, True, headerAlignment, textAlignment, True)
		grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
	End Sub


	Private Sub SetupDrillRigsGrid(ByVal grid As GridControl)
		If grid Is Nothing Then Exit Sub

		AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit

		' NameOf turns the DrillRig property names into binding keys, so renaming a property keeps
		' these keys in step at compile time.
		grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, NameOf(UUBase.Common.Core.DrillRig.ID), True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, NameOf(UUBase.Common.Core.DrillRig.Name), True, False, headerAlignment, textAlignment, True)
		grid.AddBindingColumn(My.Resources.UI_Strings.str_Manufacturer, NameOf(UUBase.Common.Core.DrillRig.Manufacturer), True, True, headerAlignment, textAlignment, True)
		grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
	End Sub

	''' <summary>
	''' TypeOf also matches derived types, so the first branch whose type fits wins. An item of any
	''' type not listed opens nothing, yet its edit is still cancelled below.
	''' </summary>
	Private Sub OnGridBeforeEdit(ByVal sender As Object, ByVal e As BeforeEditEventArgs)
		If TypeOf e.Item Is UUBase.Common.Core.Mine Then
			Dim mineItem As UUBase.Common.Core.Mine = CType(e.Item, UUBase.Common.Core.Mine)
			OpenItemForm(mineItem)
		ElseIf TypeOf e.Item Is UUBase.Common.Core.Explosive Then
			Dim explosiveItem As UUBase.Common.Core.Explosive = CType(e.Item, UUBase.Common.Core.Explosive)
			OpenItemForm(explosiveItem)
		ElseIf TypeOf e.Item Is UUBase.Common.Core.Rock Then
			Dim rockItem As UUBase.Common.Core.Rock = CType(e.Item, UUBase.Common.Core.Rock)
			OpenItemForm(rockItem)
		ElseIf TypeOf e.Item Is UUBase.Common.Core.Primer Then
			Dim primerItem As UUBase.Common.Core.Primer = CType(e.Item, UUBase.Common.Core.Primer)
			OpenItemForm(primerItem)
		ElseIf TypeOf e.Item Is UUBase.Common.Core.Detonator Then
			Dim detonatorItem As UUBase.Common.Core.Detonator = CType(e.Item, UUBase.Common.Core.Detonator)
			OpenItemForm(detonatorItem)
		ElseIf TypeOf e.Item Is UUBase.Common.Core.DrillRig Then
			Dim drillRigItem As UUBase.Common.Core.DrillRig = CType(e.Item, UUBase.Common.Core.DrillRig)
			OpenItemForm(drillRigItem)
		End If

		' Every edit is cancelled, including unmatched items, so grid cells are never edited in
		' place; editing always goes through a document tab.
		e.Cancel = True
	End Sub

	Private Sub OpenItemForm(ByVal mineItem As UUBase.Common.Core.Mine)
		If mineItem Is Nothing Then Exit Sub

		' True means an existing tab for this exact object was selected and focused, so no second
		' form is created.
		If ActivateOpenDocument(mineItem, GetType(Mine.MineForm4)) = True Then Exit Sub

		Dim mineForm = New Mine.MineForm4(_global, mineItem)

		mineForm.DisplayItem = mineItem
		' Links the new form back to the grid it was opened from.
		mineForm.GridControl = Me.MinesNPGridControl

		OpenDocumentTab(mineForm)
	End Sub

	Private Sub OpenItemForm(ByVal explosiveItem As UUBase.Common.Core.Explosive)
		If explosiveItem IsNot Nothing Then
			If ActivateOpenDocument(explosiveItem, GetType(Explosive.ExplosiveForm3)) Then Exit Sub
			' The supplier list comes from compressedRepository, so that field must be set before
			' an explosive can be opened.
			Dim explosiveForm = New Explosive.ExplosiveForm3(_global, explosiveItem, compressedRepository.Suppliers, False, False)
			explosiveForm.DisplayItem = explosiveItem
			explosiveForm.DisplayBaseUnits = DisplayBaseUnits
			explosiveForm.GridControl = Me.ExplosivesNPGridControl
			OpenDocumentTab(explosiveForm)
		End If
	End Sub

	Private Sub OpenItemForm(ByVal rockItem As UUBase.Common.Core.Rock)
		If rockItem Is Nothing Then Exit Sub

		If ActivateOpenDocument(rockItem, GetType(Ore.OreForm4)) = True Then Exit Sub

		Dim oreForm = New Ore.OreForm4(_global, rockItem, False, False)
		oreForm.DisplayItem = rockItem
		oreForm.DisplayBaseUnits = DisplayBaseUnits
		oreForm.GridControl = Me.RocksNPGridControl
		OpenDocumentTab(oreForm)
	End Sub

	Private Sub OpenItemForm(ByVal primerItem As UUBase.Common.Core.Primer)
		If primerItem Is Nothing Then Exit Sub

		If ActivateOpenDocument(primerItem, GetType(Primer.PrimerForm3)) = True Then Exit Sub

		Dim primerForm = New Primer.PrimerForm3(_global, primerItem, False)
		primerForm.DisplayItem = primerItem
		primerForm.DisplayBaseUnits = DisplayBaseUnits
		primerForm.GridControl = Me.PrimersNPGridControl
		OpenDocumentTab(primerForm)
	End Sub

	Private Sub OpenItemForm(ByVal detonatorItem As UUBase.Common.Core.Detonator)
		If detonatorItem Is Nothing Then Exit Sub

		If ActivateOpenDocument(detonatorItem, GetType(Detonator.DetonatorForm3)) = True Then Exit Sub

		Dim detonatorForm = New Detonator.DetonatorForm3(_global, detonatorItem, False)
		detonatorForm.DisplayItem = detonatorItem
		detonatorForm.DisplayBaseUnits = DisplayBaseUnits
		detonatorForm.GridControl = Me.DetonatorsNPGridControl
		OpenDocumentTab(detonatorForm)
	End Sub

	Private Sub OpenItemForm(ByVal drillRigItem As UUBase.Common.Core.DrillRig)
		If drillRigItem Is Nothing Then Exit Sub
		' drillForm is assigned only in the Else branch, but the If branch exits, so the form is
		' always set before use below.
		Dim drillForm As Drill.DrillForm2

		If ActivateOpenDocument(drillRigItem, GetType(Drill.DrillForm2)) = True Then
			Exit Sub
		Else
			drillForm = New Drill.DrillForm2(_global, drillRigItem)
		End If


		drillForm.DisplayItem = drillRigItem
		drillForm.DisplayBaseUnits = DisplayBaseUnits

		drillForm.GridControl = Me.DrillRigsNPGridControl

		' The rig's dump and rotation conventions are added to the shared global lists before the
		' tab opens. The Contains checks stop repeat opens from adding duplicates, and a Nothing
		' list is skipped.
		If _global.DumpConventions IsNot Nothing Then
			If _global.DumpConventions.Contains(drillRigItem.DumpAngularConvention) = False Then
				_global.DumpConventions.Add(drillRigItem.DumpAngularConvention)
			End If
		End If

		If _global.RotationConventions IsNot Nothing Then
			If _global.RotationConventions.Contains(drillRigItem.RotationAngularConvention) = False Then
				_global.RotationConventions.Add(drillRigItem.RotationAngularConvention)
			End If
		End If

		OpenDocumentTab(drillForm)
	End Sub

	''' <summary>
	''' Looks for a tab whose Tag is exactly formType (GetType Is, so subclasses do not match) and
	''' whose DisplayItem is the same object reference. A separate object with equal data is not a
	''' match. When the matching document allows multiple instances, the result is False so the
	''' caller opens another form. Otherwise the tab is selected, focused and True is returned.
	''' </summary>
	Private Function ActivateOpenDocument(ByVal item As Object, ByVal formType As Type) As Boolean
		Dim tag As Object = Nothing
		For Each dockBar As Bar In DotNetBarManager1.Bars
			For Each dockItem As DockContainerItem In dockBar.Items
				tag = dockItem.Tag
				If tag IsNot Nothing Then
					If tag.GetType Is formType Then
						If TypeOf tag Is ITabbedDocument Then
							Dim document As ITabbedDocument = CType(tag, ITabbedDocument)

							' Is compares references, so the grid must pass the same instance the
							' open form holds.
							If document.DisplayItem Is item Then
								If document.AllowMultipleInstances Then
									Return False
								Else
									dockItem.Selected = True
									dockItem.Focus()

									Return True
								End If
							End If
						End If
					End If
				End If
			Next
		Next

		Return False
	End Function

	''' <summary>
	''' Counts dock entries that carry a Tag, across all bars. Entries that are not
	''' DockContainerItem are skipped through TryCast instead of failing a cast.
	''' </summary>
	Private Function CountOpenDocuments() As Integer
		Dim count As Integer = 0
		For Each dockBar As Bar In DotNetBarManager1.Bars
			For Each entry As Object In dockBar.Items
				Dim dockItem As DockContainerItem = TryCast(entry, DockContainerItem)
				If dockItem IsNot Nothing AndAlso dockItem.Tag IsNot Nothing Then
					count += 1
				End If
			Next
		Next
		Return count
	End Function


	''' <summary>
	''' Each CloseItemForm overload pairs its item type with the same form type that OpenItemForm
	''' creates, so a tab opened by one is found by the other.
	''' </summary>
	Private Sub CloseItemForm(ByVal mineItem As UUBase.Common.Core.Mine)
		CloseItemForm(mineItem, GetType(Mine.MineForm4))
	End Sub

	Private Sub CloseItemForm(ByVal explosiveItem As UUBase.Common.Core.Explosive)
		CloseItemForm(explosiveItem, GetType(Explosive.ExplosiveForm3))
	End Sub

	Private Sub CloseItemForm(ByVal rockItem As UUBase.Common.Core.Rock)
		CloseItemForm(rockItem, GetType(Ore.OreForm4))
	End Sub

	Private Sub CloseItemForm(ByVal primerItem As UUBase.Common.Core.Primer)
		CloseItemForm(primerItem, GetType(Primer.PrimerForm3))
	End Sub

	Private Sub CloseItemForm(ByVal detonatorItem As UUBase.Common.Core.Detonator)
		CloseItemForm(detonatorItem, GetType(Detonator.DetonatorForm3))
	End Sub

	Private Sub CloseItemForm(ByVal drillRigItem As UUBase.Common.Core.DrillRig)
		CloseItemForm(drillRigItem, GetType(Drill.DrillForm2))
	End Sub


	''' <summary>
	''' Closes only the first tab whose Tag is exactly formType and whose DisplayItem is the same
	''' reference as item. If nothing matches, nothing happens.
	''' </summary>
	Private Sub CloseItemForm(ByVal item As Object, ByVal formType As Type)
		Dim tag As Object = Nothing

		For Each dockBar As Bar In DotNetBarManager1.Bars
			For Each entry As Object In dockBar.Items
				Dim dockItem As DockContainerItem = TryCast(entry, DockContainerItem)
				If dockItem IsNot Nothing Then
					tag = dockItem.Tag
					If tag IsNot Nothing Then
						If tag.GetType Is formType Then
							If TypeOf tag Is ITabbedDocument AndAlso CType(tag, ITabbedDocument).DisplayItem Is item Then
								' The count is read before closing because closing the tab shrinks
								' the bar's items. For example, a bar holding one tab gives True
								' here and is removed once that tab is closed.
								Dim lastTab As Boolean = (dockBar.Items.Count = 1)
								dockBar.CloseDockTab(dockItem)
								If lastTab Then DotNetBarManager1.RemoveBar(dockBar)
								' Stops both loops right away so they do not go on over bar and
								' item collections that were just changed.
								Exit Sub
							End If
						End If
					End If
				End If
			Next
		Next
	End Sub


End Class
End Namespace
