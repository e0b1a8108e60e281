' Provides a SuperGrid combo-box cell editor for choosing a detonator, backed by the stored
' detonators passed in at construction. Each BeginEdit rebuilds the bound item list from that
' sequence and reselects the item matching the cell's current value. If the cell holds a detonator
' that is not in the list, BeginEdit binds a copy of the list with an extra marked item so the
' value can still be shown. EndEdit then rebinds the plain shared list. The cell value is always
' an item's facade, and the formatted text is read back from it.
Imports System.ComponentModel
Imports System.Windows
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Core
Imports CalteNor.Aegis
Imports CalteNor

Public Class DetonatorComboCellEditor
    Inherits GridComboBoxExEditControl

    'Detonators
    Private _DatabaseDetonators As IEnumerable(Of Detonator)
    Private _GridDetonators As BindingList(Of DetonatorComboCellEditorItem)
    ''' <summary>
    ''' Non-Nothing only between a BeginEdit that added the extra item and the next EndEdit, which
    ''' uses it as the signal to rebind the plain list.
    ''' </summary>
    Private _SyntheticDetonator As DetonatorComboCellEditorItem

    Private Sub RefreshEditorComboBoxSource()
        If Not Me._DatabaseDetonators Is Nothing Then
            ' Read before the list is cleared so the matching new item can be reselected; if
            ' nothing matches, the selection becomes Nothing.
            Dim displayedDetonator = TryCast(Me.EditorCell?.Value, DetonatorComboCellEditorDetonatorFacade)?.Detonator
            Dim displayedDetonatorItem As DetonatorComboCellEditorItem = Nothing

            Me._GridDetonators.Clear()

            For Each databaseDetonator In Me._DatabaseDetonators.ToList
                Dim item As New DetonatorComboCellEditorItem(databaseDetonator)
                Me._GridDetonators.Add(item)

                If databaseDetonator.Equals(displayedDetonator) Then
                    displayedDetonatorItem = item
                End If
            Next
            Me.SelectedItem = displayedDetonatorItem
        End If


    End Sub

    Public Overrides Function BeginEdit(selectAll As Boolean) As Boolean
        Me.RefreshEditorComboBoxSource()

        Dim currentValue As DetonatorComboCellEditorDetonatorFacade = TryCast(Me.EditorCell?.Value, DetonatorComboCellEditorDetonatorFacade)
        ' Facades are compared with Equals; when the cell is empty or its value matches a listed
        ' item, the refreshed list stays bound.
        If Not currentValue Is Nothing AndAlso Not Me._GridDetonators _
            .Where(Function(w) w.DetonatorFacade.Equals(currentValue)) _
            .Any Then
            Me._SyntheticDetonator = New DetonatorComboCellEditorItem(currentValue.Detonator) With {
                .Status = "@UIL_Pane_SDetonator_D_Cb_Synt"
            }

            ' A separate copy keeps the extra item out of _GridDetonators, which later refreshes
            ' and EndEdit reuse.
            Dim amendedDetonators As BindingList(Of DetonatorComboCellEditorItem) = New BindingList(Of DetonatorComboCellEditorItem)(Me._GridDetonators.ToList)
            amendedDetonators.Add(Me._SyntheticDetonator)
            Me.DataSource = amendedDetonators
        End If
        Return MyBase.BeginEdit(selectAll)
    End Function

    Public Overrides Function EndEdit() As Boolean
        If Not Me._SyntheticDetonator Is Nothing Then
            Me.DataSource = Me._GridDetonators

            'remove synthetic item
            Me._SyntheticDetonator = Nothing
        End If
        Return MyBase.EndEdit()
    End Function

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            Dim v = TryCast(Me.EditorCell?.Value, DetonatorComboCellEditorDetonatorFacade)

            ' Covers both a value that is not a facade and a facade without a detonator; either
            ' shows as empty text.
            If v?.Detonator Is Nothing Then
                Return String.Empty
            Else
                Return v.Detonator.Name
            End If

        End Get
    End Property

    Public Overrides Sub InitializeContext(cell As GridCell, style As CellVisualStyle)
        ' A cell without a row skips the base initialization entirely.
        If Not cell.GridRow Is Nothing Then
            Dim dataItem = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
            If Not dataItem Is Nothing Then
                ' The cell is read-only when the row's data item lists this column's bound
                ' property name among its read-only properties.
                cell.ReadOnly = dataItem.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
            End If

            MyBase.InitializeContext(cell, style)
        End If
    End Sub

    Public Class InputArguments
        Public ReadOnly Property DatabaseDetonators As IEnumerable(Of Detonator)
        Public Sub New(databaseDetonators As IEnumerable(Of Detonator))
            Me.DatabaseDetonators = databaseDetonators
        End Sub
    End Class

    ''' <summary>The column hands the stored detonators in through its EditorParams; the cell's value is the chosen item's facade.</summary>
    Public Sub New(arguments As InputArguments)
        _DatabaseDetonators = arguments.DatabaseDetonators
        _GridDetonators = New BindingList(Of DetonatorComboCellEditorItem)
        ' Items display their name, but the cell value becomes the item's facade, which BeginEdit
        ' and EditorFormattedValue cast back.
        DisplayMember = DetonatorComboCellEditorItem.PI_NAME
        ValueMember = DetonatorComboCellEditorItem.PI_DETONATOR_FACADE
        DataSource = _GridDetonators
    End Sub

End Class
