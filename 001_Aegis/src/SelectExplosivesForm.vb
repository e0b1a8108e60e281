Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports CalteNor

Public Class SelectExplosivesForm
	Inherits ChildFormSuperClass

	#Region " Explosives "
	'------------------------------------------------------------------------------------
	''' <summary>
	''' A list that exposes the list of selected explosives.
	''' </summary>
	Public Property SelectedExplosives As List(Of UUBase.Common.Core.Explosive)
	'------------------------------------------------------------------------------------
	''' <summary>
	''' The list supplied for binding to the grid.
	''' </summary>
	Private _explosives As BindingList(Of Explosive)

	''' <summary>The repository's explosives, each with a box to tick; OK keeps the ticked ones in SelectedExplosives.</summary>
	Public Sub New(globalSettings As GlobalSettings)
		MyBase.New(globalSettings)
		InitializeComponent()
		SelectedExplosives = New List(Of Explosive)
		_explosives = New BindingList(Of Explosive)(globalSettings.ActiveRepository.Explosives.Items.ToList())
		StromaGrid1.PrimaryGrid.CheckBoxes = True
		StromaGrid1.PrimaryGrid.DataSource = _explosives
	End Sub
	#End Region

	#Region " Buttons "
	'------------------------------------------------------------------------------------
	Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
		' Rows can hold elements that are not GridRow; TryCast skips them, and only ticked data
		' rows are added, in grid order.
		For Each element As GridElement In StromaGrid1.PrimaryGrid.Rows
			Dim row As GridRow = TryCast(element, GridRow)
			If row IsNot Nothing AndAlso row.Checked Then

				Dim ex As Explosive = TryCast(row.DataItem, Explosive)
				Me.SelectedExplosives.Add(ex)
			End If
		Next
		' Callers read SelectedExplosives once the dialog has closed.
		Me.Close()
	End Sub
	#End Region

End Class
