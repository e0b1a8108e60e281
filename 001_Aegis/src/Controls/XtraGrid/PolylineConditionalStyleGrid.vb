' Hosts an editable grid of polyline conditional style rules, each row showing a computed rank, a
' criteria filter editor, a visibility check box and a style editor. Setup must run first: it
' builds a controller over the given list, binds the grid to the controller's data source,
' configures the columns and wires the view events. The toolbar buttons add, remove and reorder
' rows through the controller, then refresh the grid and focus the row handle the controller
' reports. The controller's DataChanged is re-raised as this control's own event, and button
' enablement and style-cell editability come from controller queries on a row handle.
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Imports DevExpress.XtraEditors.CustomEditor
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data.Filtering.Helpers
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls.UserControls.CriteriaControls

Namespace Controls.XtraGrid
Public Class PolylineConditionalStyleGrid
#Region "Public Interface"
    Public Event DataChanged As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Each call replaces the controller with a new one over data; the list and its order live in
    ''' the controller, which this control only queries and commands.
    ''' </summary>
    Public Sub Setup(data As List(Of PolylineConditionalStyle))
        Controller = New PolylineConditionalStyleGridController(data)
        ' Removing before adding keeps exactly one subscription to this controller's DataChanged.
        RemoveHandler Controller.DataChanged, AddressOf Controller_DataChanged
        AddHandler Controller.DataChanged, AddressOf Controller_DataChanged

        With Me.GridControl1
            .DataSource = Controller.DataSource
        End With 'GridControl1

        With Me.GridView1
            ' The Criteria, Visible and PolylineStyle lookups further down expect columns with
            ' those field names, created here from the data source.
            .PopulateColumns()
            .RowHeight = 30

            '116110
            .OptionsView.ShowButtonMode = ShowButtonModeEnum.ShowAlways
            .OptionsFilter.AllowFilterEditor = False
            .OptionsView.ShowGroupPanel = False
            .ColumnPanelRowHeight = 40

            ' With auto width off, columns keep their own widths, and the AutoFillColumn set below
            ' gives the spare width to Criteria alone.
            .OptionsView.ColumnAutoWidth = False
        End With
        ' Each RepositoryItemAnyControl hosts a control inside the cells; its change event posts
        ' the value so the row is committed at once (see _EditValueChanged).
        Dim repControl As New RepositoryItemAnyControl With {
            .Control = New CriteriaControl
        }
        AddHandler repControl.EditValueChanged, AddressOf _EditValueChanged

        Dim repControl2 As New RepositoryItemAnyControl With {
            .Control = New Controls.PolylineStyle.PolylineOptionsXtraGridEditor
        }
        AddHandler repControl2.EditValueChanged, AddressOf _EditValueChanged

        Dim repoItemCheck As RepositoryItemCheckEdit = New RepositoryItemCheckEdit()
        GridControl1.RepositoryItems.Add(repoItemCheck)
        AddHandler repoItemCheck.EditValueChanged, AddressOf _EditValueChanged
        AddHandler repoItemCheck.MouseDown, AddressOf CheckEditBoxed_MouseDown

        ' Rank is an unbound Int32 column placed first; its values are computed in
        ' Grid_CustomUnboundColumnData rather than stored, so editing is turned off.
        Dim colRank As GridColumn = New GridColumn With {
            .Caption = Localizable.Common.str_rank,
            .FieldName = "Rank",
            .UnboundDataType = GetType(Int32),
            .Visible = True,
            .VisibleIndex = 0
        }
        colRank.OptionsColumn.AllowEdit = False
        GridView1.Columns.Insert(0, colRank)

        ' Criteria cells cannot be filtered or sorted, and their width stays between 200 and 445.
        With GridView1.Columns("Criteria")
            .Caption = Localizable.Common.str_criteria
            .ColumnEdit = repControl
            .OptionsColumn.ReadOnly = True
            .OptionsFilter.AllowFilter = False
            .OptionsColumn.AllowSort = DefaultBoolean.False
            .MinWidth = 200
            .MaxWidth = 445         'Change when the user closes the options bar
        End With
        With GridView1.Columns("Visible")
            .Caption = Localizable.Common.str_Visible
            .ColumnEdit = repoItemCheck
            .OptionsColumn.AllowSize = False
            .OptionsColumn.AllowSort = DefaultBoolean.False
            .AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            ' The width is fitted to content and capped at 60, and resizing is disallowed, so the
            ' cap holds.
            .Width = .GetBestWidth
            .MaxWidth = 60
        End With
        With GridView1.Columns("PolylineStyle")
            .Caption = Localizable.Common.str_Style
            .ColumnEdit = repControl2
            .MinWidth = 90 ' don't cut off text/show ...
        End With
        ' Best fit runs after every caption and editor is assigned, so widths reflect the final
        ' headers.
        GridView1.AutoFillColumn = GridView1.Columns("Criteria")
        GridView1.BestFitColumns()

        ' Sets the initial enabled state of the buttons for whichever row is focused after
        ' binding.
        RefreshButtons()

        ' Removing each handler before adding it stops a second Setup call on the same view from
        ' subscribing twice.
        RemoveHandler GridView1.CustomUnboundColumnData, AddressOf Grid_CustomUnboundColumnData
        RemoveHandler GridView1.FocusedRowChanged, AddressOf BandedGridView1_FocusedRowChanged
        RemoveHandler GridView1.RowCellStyle, AddressOf gridView1_RowCellStyle
        RemoveHandler GridView1.ShownEditor, AddressOf GridView1_ShownEditor
        AddHandler GridView1.CustomUnboundColumnData, AddressOf Grid_CustomUnboundColumnData
        AddHandler GridView1.FocusedRowChanged, AddressOf BandedGridView1_FocusedRowChanged
        AddHandler GridView1.RowCellStyle, AddressOf gridView1_RowCellStyle
        AddHandler GridView1.ShownEditor, AddressOf GridView1_ShownEditor

    End Sub

    ''' <summary>
    ''' Re-reads the data source after the controller changed the list, then focuses the given row
    ''' handle.
    ''' </summary>
    Private Sub RefreshGrid(changeFocusTo As Integer)
        Me.GridControl1.RefreshDataSource()
        Me.GridView1.FocusedRowHandle = changeFocusTo

    End Sub

    ''' <summary>
    ''' Row handles go to the controller unchanged; each button is enabled only when the controller
    ''' allows that action on the focused row.
    ''' </summary>
    Private Sub RefreshButtons()
        Me.btn_down.Enabled = Me.Controller.CanMoveItemDown(Me.GridView1.FocusedRowHandle)
        Me.btn_up.Enabled = Me.Controller.CanMoveItemUp(Me.GridView1.FocusedRowHandle)
        Me.btn_minus.Enabled = Me.Controller.CanRemoveItem(Me.GridView1.FocusedRowHandle)

    End Sub
#End Region
#Region "Members"
    ''' <summary>
    ''' Nothing until Setup runs; RefreshButtons and the cell event handlers dereference it.
    ''' </summary>
    Private Controller As PolylineConditionalStyleGridController
#End Region
#Region "Event Handlers"
    ''' <summary>A left click on a row's check box toggles it at once (one click, as the wireframe grid's).</summary>
    Private Sub CheckEditBoxed_MouseDown(sender As Object, e As MouseEventArgs)
        Dim edit = TryCast(sender, DevExpress.XtraEditors.CheckEdit)
        ' Senders that are not a CheckEdit and buttons other than the left one are ignored;
        ' toggling Checked changes the edit value, which then posts through _EditValueChanged.
        If edit Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        edit.Checked = Not edit.Checked
    End Sub

    ''' <summary>
    ''' Re-raised with Me as the sender, so subscribers see this control rather than the controller.
    ''' </summary>
    Private Sub Controller_DataChanged(sender As Object, e As EventArgs)
        RaiseEvent DataChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' PostEditor writes the active editor's value to the cell; only when it succeeds does
    ''' UpdateCurrentRow commit the row, so changes reach the data without leaving the cell.
    ''' </summary>
    Private Sub _EditValueChanged(sender As Object, e As EventArgs)
        If Me.GridView1.PostEditor() Then
            Me.GridView1.UpdateCurrentRow()
        End If

    End Sub
#End Region
#Region "GridView Control Events Handling"
    ''' <summary>
    ''' Rank is the one-based list index: list index 0 shows 1, and index 4 shows 5.
    ''' </summary>
    Private Sub Grid_CustomUnboundColumnData(ByVal sender As Object, ByVal e As CustomColumnDataEventArgs)
        If e.Column.FieldName = "Rank" Then
            '116110
            e.Value = e.ListSourceRowIndex + 1
        End If

    End Sub

    Private Sub BandedGridView1_FocusedRowChanged(
    sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
        ' Focus moves change which row the buttons would act on, so their state is recomputed.
        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Style cells the controller forbids editing are painted light grey, and the others
    ''' transparent, so the normal background shows.
    ''' </summary>
    Private Sub gridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        If e.Column.FieldName = "PolylineStyle" Then
            If Me.Controller.CanEditPolylineStyle(e.RowHandle) Then
                e.Appearance.BackColor = Color.Transparent
            Else
                e.Appearance.BackColor = Color.LightGray
            End If
        End If

    End Sub

    ''' <summary>
    ''' ShownEditor fires once an in-place editor opens; disabling its properties blocks input on
    ''' rows the controller forbids, matching the grey background.
    ''' </summary>
    Private Sub GridView1_ShownEditor(sender As Object, e As EventArgs)
        If Me.GridView1.FocusedColumn.FieldName = "PolylineStyle" Then
            Dim rip = Me.GridView1.ActiveEditor.Properties
            rip.Enabled = Me.Controller.CanEditPolylineStyle(Me.GridView1.FocusedRowHandle)

        End If

    End Sub

#End Region
#Region "Button Click Events"
#Region "New"
    Private Sub btn_plus_ItemClick(
    sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_plus.ItemClick
        ' After inserting, focus moves to the first row. RefreshButtons is called explicitly
        ' because focus may already be on row 0, and then no FocusedRowChanged fires.
        Me.Controller.InsertItem()

        RefreshGrid(0)
        RefreshButtons()

    End Sub
#End Region
#Region "Delete"
    Private Sub btn_minus_ItemClick(
    sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_minus.ItemClick
        ' Acts on the first selected row handle.
        Me.Controller.RemoveItem(Me.GridView1.GetSelectedRows().First)

        RefreshGrid(-1)

    End Sub
#End Region
#Region "Move Up"
    Private Sub btn_up_ItemClick(
    sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_up.ItemClick
        ' The controller returns the handle where the item now sits, for example 3 moving up to 2,
        ' and refocusing it keeps the selection on the moved item.
        Dim newRowHandle = Me.Controller.MoveItemUp(Me.GridView1.GetSelectedRows().First)

        RefreshGrid(newRowHandle)

    End Sub
#End Region
#Region "Move Down"
    Private Sub btn_down_ItemClick(
    sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_down.ItemClick
        ' Mirrors the move up: the item at handle 2 moving down returns 3, which then gets the
        ' focus.
        Dim newRowHandle = Me.Controller.MoveItemDown(Me.GridView1.GetSelectedRows().First)

        RefreshGrid(newRowHandle)

    End Sub
#End Region
#End Region

#Region "Criteria Editor"
    ''' <summary>
    ''' A filter button editor whose shared handlers shape the filter editor: they offer two string
    ''' list custom functions, hide operators depending on the clause's property, and choose the
    ''' operation a new clause starts with.
    ''' </summary>
    Private Class CriteriaControl
        Inherits FilterPanelButtonEditControl

        Private Shared Sub FilterControl_QueryCustomFunctions(sender As Object, e As DevExpress.XtraEditors.Filtering.CustomFunctionEventArgs)
            ' For the matching property, the contains and not-contains function names are added so
            ' they appear as extra operators.
            If e.PropertyName = "" Then
                e.Add(DevExpressUtilities.StringListContainsCustomFunctionOperator.FunctionName)
                e.Add(DevExpressUtilities.StringListNotContainsCustomFunctionOperator.FunctionName)
            End If
        End Sub

        Private Shared Sub FilterControl_PopupMenuShowing(sender As Object, e As DevExpress.XtraEditors.Filtering.PopupMenuShowingEventArgs)
            ' Only clause menus are changed. The ?. operators give Nothing, instead of throwing,
            ' when the node is not a ClauseNode or has no property.
            If e.MenuType = DevExpress.XtraEditors.Filtering.FilterControlMenuType.Clause Then
                Dim node = TryCast(e.CurrentNode, DevExpress.XtraEditors.Filtering.ClauseNode)
                Dim propertyName As String = node?.Property?.Name
                ' Each case hides its own set of operators from the clause menu for the property
                ' it names.
                Select Case propertyName
                    Case ""
                        e.Menu.Hide(ClauseType.Greater)
                        e.Menu.Hide(ClauseType.GreaterOrEqual)
                        e.Menu.Hide(ClauseType.Less)
                        e.Menu.Hide(ClauseType.LessOrEqual)
                        e.Menu.Hide(ClauseType.Contains)
                        e.Menu.Hide(ClauseType.DoesNotContain)
                        e.Menu.Hide(ClauseType.IsNull)
                        e.Menu.Hide(ClauseType.IsNotNull)
                        e.Menu.Hide(ClauseType.Between)
                        e.Menu.Hide(ClauseType.NotBetween)
                        e.Menu.Hide(ClauseType.AnyOf)
                        e.Menu.Hide(ClauseType.NoneOf)
                        e.Menu.Hide(ClauseType.Equals)
                        e.Menu.Hide(ClauseType.DoesNotEqual)
                        e.Menu.Hide(ClauseType.IsNullOrEmpty)
                        e.Menu.Hide(ClauseType.IsNotNullOrEmpty)
                        e.Menu.Hide(ClauseType.BeginsWith)
                        e.Menu.Hide(ClauseType.EndsWith)
                        e.Menu.Hide(ClauseType.Like)
                        e.Menu.Hide(ClauseType.NotLike)
                    Case "", ""
                        e.Menu.Hide(ClauseType.Greater)
                        e.Menu.Hide(ClauseType.GreaterOrEqual)
                        e.Menu.Hide(ClauseType.Less)
                        e.Menu.Hide(ClauseType.LessOrEqual)
                        e.Menu.Hide(ClauseType.Contains)
                        e.Menu.Hide(ClauseType.DoesNotContain)
                        e.Menu.Hide(ClauseType.IsNull)
                        e.Menu.Hide(ClauseType.IsNotNull)
                        e.Menu.Hide(ClauseType.Between)
                        e.Menu.Hide(ClauseType.NotBetween)
                        e.Menu.Hide(ClauseType.AnyOf)
                        e.Menu.Hide(ClauseType.NoneOf)
                    Case ""
                        e.Menu.Hide(ClauseType.IsNull)
                        e.Menu.Hide(ClauseType.IsNotNull)
                        e.Menu.Hide(ClauseType.AnyOf)
                        e.Menu.Hide(ClauseType.NoneOf)
                        e.Menu.Hide(ClauseType.IsNullOrEmpty)
                        e.Menu.Hide(ClauseType.IsNotNullOrEmpty)
                        e.Menu.Hide(ClauseType.BeginsWith)
                        e.Menu.Hide(ClauseType.EndsWith)
                        e.Menu.Hide(ClauseType.Like)
                        e.Menu.Hide(ClauseType.NotLike)
                End Select
            End If
        End Sub

        Private Shared Sub FilterControl_InitNode(sender As Object, e As DevExpress.XtraEditors.Filtering.InitNodeEventArgs)
            ' The starting operation depends on the property: the custom contains function,
            ' Equals, or GreaterOrEqual.
            Select Case e.PropertyName
                Case ""
                    e.SetOperation(DevExpressUtilities.StringListContainsCustomFunctionOperator.FunctionName)
                Case "", ""
                    e.SetOperation(ClauseType.Equals)
                Case ""
                    e.SetOperation(ClauseType.GreaterOrEqual)
            End Select
        End Sub
    End Class
#End Region

End Class
End Namespace
