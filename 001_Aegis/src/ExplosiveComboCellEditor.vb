' Provides a SuperGrid combo-box cell editor for picking an explosive, whose list entries pair an
' explosive facade with a localized display name. Facade equality needs both Explosive.Equals and
' a matching ExplosiveID. When editing starts, the editor rebuilds its bound list from the stored
' explosives and preselects the one held in the cell. A cell value missing from that list is
' appended, with a not-used status, to a copy bound only for that edit, and EndEdit rebinds the
' plain list.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor
Imports Aegis.My.Resources.Localization
Imports UUBase.Common.Core

Public Class ExplosiveComboCellEditorItem
    Public Sub New(explosive As Explosive)
        _ExplosiveFacade = New ExplosiveComboCellEditorExplosiveFacade(explosive)
    End Sub

    Public ReadOnly Property ExplosiveFacade As ExplosiveComboCellEditorExplosiveFacade
    Public Const PI_EXPLOSIVE_FACADE = "ExplosiveFacade"
    Public Const PI_NAME = "Name"
    Public Property Status As String
    Public Const PI_DATABASE_ID = "DatabaseID"

    Public ReadOnly Property Name As String
        Get
            ' Empty when there is no facade or the facade wraps Nothing; the status suffix is
            ' added only when Status is non-empty.
            If ExplosiveFacade?.Explosive Is Nothing Then Return String.Empty
            Dim statusSuffix = String.Format(My.Resources.UI_Strings.ExpStatusSuffix, Status)
            Return String.Format(My.Resources.UI_Strings.CombinedExplosiveComboCellEditor_ItemName, ExplosiveFacade.ToString, If(String.IsNullOrEmpty(Status), String.Empty, statusSuffix))
        End Get
    End Property

    Public ReadOnly Property DatabaseID As String
        Get
            If ExplosiveFacade IsNot Nothing Then Return ExplosiveFacade.DatabaseID
            Return String.Empty
        End Get
    End Property
End Class

Public Class ExplosiveComboCellEditorExplosiveFacade
    Public ReadOnly Property Explosive As Explosive

    Public Sub New(explosive As Explosive)
        Me.Explosive = explosive
    End Sub

    Public ReadOnly Property DatabaseID As String
        Get
            If Explosive Is Nothing Then Return String.Empty
            Return Explosive.ExplosiveID.ToString
        End Get
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then
            Return False
        End If

        Dim that = CType(obj, ExplosiveComboCellEditorExplosiveFacade)
        ' Both wrapping Nothing counts as equal, and exactly one wrapping Nothing as unequal,
        ' before any member of Explosive is called.
        If Explosive Is Nothing AndAlso that.Explosive Is Nothing Then Return True
        If Explosive Is Nothing OrElse that.Explosive Is Nothing Then Return False

        If Not Explosive.Equals(that.Explosive) Then Return False
        ' Equality needs Explosive.Equals and the ID to agree.
        If Explosive.ExplosiveID <> that.Explosive.ExplosiveID Then Return False
        Return True
    End Function

    Public Overrides Function ToString() As String
        If Explosive Is Nothing Then Return String.Empty
        Return Explosive.Name
    End Function
End Class

Public Class ExplosiveComboCellEditor
    Inherits GridComboBoxExEditControl

    Private m_databaseExplosives As IEnumerable(Of Explosive)
    ''' <summary>
    ''' m_items is the list normally bound; m_extraItem is set only between a BeginEdit that appends
    ''' an unlisted cell value and the following EndEdit.
    ''' </summary>
    Private m_items As BindingList(Of ExplosiveComboCellEditorItem)
    Private m_extraItem As ExplosiveComboCellEditorItem

    Public Class InputArguments
        Public ReadOnly Property DatabaseExplosives As IEnumerable(Of Explosive)

        Public Sub New(databaseExplosives As IEnumerable(Of Explosive))
            Me.DatabaseExplosives = databaseExplosives
        End Sub
    End Class

    ''' <summary>The column hands the stored explosives in through its EditorParams; the cell's value is the chosen item's facade.</summary>
    Public Sub New(arguments As InputArguments)
        m_databaseExplosives = arguments.DatabaseExplosives
        m_items = New BindingList(Of ExplosiveComboCellEditorItem)
        ' Binding resolves these members by name, so the combo displays Name and yields the facade
        ' as its value.
        DisplayMember = ExplosiveComboCellEditorItem.PI_NAME
        ValueMember = ExplosiveComboCellEditorItem.PI_EXPLOSIVE_FACADE
        DataSource = m_items
    End Sub

    Private Sub UpdateDataSource()

        ' Without stored explosives the list and the selection keep whatever they held before.
        If m_databaseExplosives Is Nothing Then Exit Sub

        Dim selectedExp As Explosive = Nothing
        Dim itemToSelect As ExplosiveComboCellEditorItem = Nothing
        Dim cell = EditorCell
        Dim value As ExplosiveComboCellEditorExplosiveFacade = Nothing
        Dim cellValue = cell?.Value
        ' A cell value of any other type is treated as no selection.
        Dim facade = TryCast(cellValue, ExplosiveComboCellEditorExplosiveFacade)

        If facade IsNot Nothing Then
            value = facade
        End If
        Dim exp As Explosive = Nothing
        If value IsNot Nothing Then
            exp = value.Explosive
        End If
        If exp IsNot Nothing Then
            selectedExp = value.Explosive
        End If
        ' Entries are rebuilt on each edit, so a status set on an earlier entry does not carry
        ' over.
        m_items.Clear()

        For Each explo In m_databaseExplosives.ToList
            Dim item As New ExplosiveComboCellEditorItem(explo)
            m_items.Add(item)
            ' If no stored explosive equals the cell's, itemToSelect stays Nothing and the
            ' selection is cleared.
            If explo.Equals(selectedExp) Then itemToSelect = item
        Next
        SelectedItem = itemToSelect
    End Sub

    Public Overrides Function BeginEdit(selectAll As Boolean) As Boolean
        UpdateDataSource()
        Dim value = EditorCell?.Value
        Dim facade = TryCast(value, ExplosiveComboCellEditorExplosiveFacade)
        If facade Is Nothing Then Return MyBase.BeginEdit(selectAll)
        ' Example: stored explosives with IDs 1 and 2 and a cell holding ID 3 give a list of 1, 2
        ' and 3, with 3 carrying the not-used status suffix.
        If m_items.Where(Function(w) w.ExplosiveFacade.Equals(facade)).Any = False Then
            m_extraItem = New ExplosiveComboCellEditorItem(facade.Explosive) With {.Status = My.Resources.UI_Strings.ExpStatusNotUsed}
            ' The entry goes into a copy so m_items stays exactly the stored set that EndEdit
            ' rebinds.
            Dim items2 = New BindingList(Of ExplosiveComboCellEditorItem)(m_items.ToList)
            items2.Add(m_extraItem)
            DataSource = items2
        End If

        Return MyBase.BeginEdit(selectAll)
    End Function

    Public Overrides Function EndEdit() As Boolean
        If m_extraItem IsNot Nothing Then
            m_extraItem = Nothing
            DataSource = m_items
        End If
        Return MyBase.EndEdit()
    End Function

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            ' Outside editing the cell shows only the explosive's name, without the status suffix
            ' that list entries carry.
            Dim facade = TryCast(EditorCell?.Value, ExplosiveComboCellEditorExplosiveFacade)
            If facade?.Explosive Is Nothing Then
                Return String.Empty
            Else
                Return facade.Explosive.Name
            End If
        End Get
    End Property

    Public Overrides Sub InitializeContext(cell As GridCell, style As CellVisualStyle)
        ' Cells without a row return before the base initialization runs.
        If cell.GridRow Is Nothing Then Exit Sub
        Dim containReadOnlyProperty = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
        If containReadOnlyProperty IsNot Nothing Then
            ' The cell becomes read-only when its row's data item lists this column's
            ' DataPropertyName among its read-only properties; items without that interface leave
            ' the flag unchanged.
            cell.ReadOnly = containReadOnlyProperty.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
        End If
        MyBase.InitializeContext(cell, style)
    End Sub

End Class
