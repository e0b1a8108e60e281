' Hosts an editable list of point conditional styles in a DevExpress grid, with buttons to insert,
' remove and reorder entries. Setup wraps the list in a PointConditionalStyleGridController, binds
' the grid to the controller's DataSource and rebuilds the columns. From then on, every question
' about whether a row may move, be removed or have its style edited goes to that controller, keyed
' by the grid's focused row handle. Edits from the cell editors are committed to the row at once,
' and the controller's DataChanged is re-raised as this control's own event.
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.CustomEditor
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Aegis.DevExpressUtilities
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Imports calmeZo.UI.Controls.UserControls.CriteriaControls

Namespace Controls.XtraGrid
Partial Public Class PointConditionalStyleGrid
    ''' <summary>
    ''' Replaced on each Setup call, and every button and style check consults it, so Setup must run
    ''' before the grid is used.
    ''' </summary>
    Private _Ctrl As PointConditionalStyleGridController

    ''' <summary>
    ''' Can be called more than once: the old controller's DataChanged is detached first, so a
    ''' discarded controller no longer raises this control's event.
    ''' </summary>
    Public Sub Setup(data As List(Of PointConditionalStyle))
        If _Ctrl IsNot Nothing Then RemoveHandler _Ctrl.DataChanged, AddressOf HandleDataChanges
        _Ctrl = New PointConditionalStyleGridController(data)
        AddHandler _Ctrl.DataChanged, AddressOf HandleDataChanges
        Me.GridControl1.DataSource = _Ctrl.DataSource
        ' PopulateColumns builds bound columns from the data source, so the Criteria,
        ' NodeRenderOption and PointStyle fields looked up below must exist on it.
        Me.GridView1.PopulateColumns()
        Me.GridView1.RowHeight = 70
        Me.GridView1.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.GridView1.OptionsFilter.AllowFilterEditor = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.ColumnPanelRowHeight = 40
        Me.GridView1.OptionsView.ColumnAutoWidth = False

        ' All three editors route value changes to HandleApplySort, so a change is written to the
        ' row as soon as the editor reports it.
        Dim filterEditor As New RepositoryItemAnyControl With {
            .Control = New MyFilterPanelButtonEditControl
        }
        AddHandler filterEditor.EditValueChanged, AddressOf HandleApplySort


        Dim styleEditor As New RepositoryItemAnyControl With {
            .Control = New Aegis.Controls.AnnotatedPointStyle.AnnotatedPointOptionsXtraGridEditor
        }
        AddHandler styleEditor.EditValueChanged, AddressOf HandleApplySort


        Dim vBox As New RepositoryItemCheckEdit
        Me.GridControl1.RepositoryItems.Add(vBox)
        AddHandler vBox.EditValueChanged, AddressOf HandleApplySort
        AddHandler vBox.MouseDown, AddressOf HandleMouseDownEvent

        ' Rank is unbound and derived, so it is not editable; its values come from
        ' HandleCustomUnboundColumnData.
        Dim rankCol As New GridColumn With
            {
                .Caption = calmeZo.GlobalResources.Localizable.Common.str_rank,
                .FieldName = "Rank",
                .UnboundDataType = GetType(System.Int32),
                .Visible = True,
                .VisibleIndex = 0
            }
        rankCol.OptionsColumn.AllowEdit = False
        GridView1.Columns.Insert(0, rankCol)

        ' Criteria is shown through the filter button editor but is marked read-only and excluded
        ' from filtering and sorting.
        Dim criteriaCol As GridColumn = GridView1.Columns("Criteria")
        criteriaCol.Caption = calmeZo.GlobalResources.Localizable.Common.str_criteria
        criteriaCol.ColumnEdit = filterEditor
        criteriaCol.OptionsColumn.ReadOnly = True
        criteriaCol.OptionsFilter.AllowFilter = False
        criteriaCol.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        criteriaCol.MinWidth = 200
        criteriaCol.MaxWidth = 445

        Dim renderOptionCol As GridColumn = GridView1.Columns("NodeRenderOption")
        renderOptionCol.Caption = calmeZo.GlobalResources.Localizable.Common.str_Visible
        renderOptionCol.ColumnEdit = vBox
        renderOptionCol.OptionsColumn.AllowSize = False
        renderOptionCol.OptionsColumn.AllowSort = DefaultBoolean.False
        renderOptionCol.AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
        ' Width is fitted to the wrapped header and check box, then capped at 60; AllowSize stops
        ' the user resizing it.
        renderOptionCol.Width = renderOptionCol.GetBestWidth
        renderOptionCol.MaxWidth = 60

        Dim styleCol As GridColumn = GridView1.Columns("PointStyle")
        styleCol.Caption = calmeZo.GlobalResources.Localizable.Common.str_Style
        styleCol.ColumnEdit = styleEditor
        styleCol.MinWidth = 90


        ' Criteria absorbs any leftover width, within the 200 to 445 range set above.
        Me.GridView1.AutoFillColumn = criteriaCol
        Me.GridView1.BestFitColumns()
        ' Buttons are set from the new controller here because no row-change event has fired yet.
        ConfigureButtons()

        ' Each handler is removed before it is added, so repeated Setup calls leave exactly one
        ' subscription each; removing a handler that is not attached does nothing.
        RemoveHandler GridView1.CustomUnboundColumnData, AddressOf HandleCustomUnboundColumnData
        RemoveHandler GridView1.FocusedRowChanged, AddressOf HandleFocusedRowChanged
        RemoveHandler GridView1.RowCellStyle, AddressOf HandleRowCellStyle
        RemoveHandler GridView1.ShownEditor, AddressOf HandleGridShownEditor

        AddHandler GridView1.CustomUnboundColumnData, AddressOf HandleCustomUnboundColumnData
        AddHandler GridView1.FocusedRowChanged, AddressOf HandleFocusedRowChanged
        AddHandler GridView1.RowCellStyle, AddressOf HandleRowCellStyle
        AddHandler GridView1.ShownEditor, AddressOf HandleGridShownEditor
    End Sub

    ''' <summary>A left click on a row's check box toggles it at once (one click, as the wireframe grid's).</summary>
    Private Sub HandleMouseDownEvent(sender As Object, e As MouseEventArgs)
        Dim edit = TryCast(sender, DevExpress.XtraEditors.CheckEdit)
        If edit Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        edit.Checked = Not edit.Checked
    End Sub

    ''' <summary>
    ''' The grid is refreshed from the controller's list before focusing. The buttons are then
    ''' reconfigured through FocusedRowChanged, which fires only if the handle actually changes.
    ''' </summary>
    Private Sub SetFocusedRowAndConfigureButtons(index As Integer)
        GridControl1.RefreshDataSource()
        GridView1.FocusedRowHandle = index
    End Sub

    Private Sub ConfigureButtons()
        btn_down.Enabled = _Ctrl.CanMoveItemDown(GridView1.FocusedRowHandle)
        btn_up.Enabled = _Ctrl.CanMoveItemUp(GridView1.FocusedRowHandle)
        btn_minus.Enabled = _Ctrl.CanRemoveItem(GridView1.FocusedRowHandle)
    End Sub

    Private Sub HandleDataChanges(sender As Object, e As EventArgs)
        ' Re-raised with this control as sender, so subscribers never see the controller, which is
        ' replaced on each Setup.
        RaiseEvent DataChanged(Me, EventArgs.Empty)
    End Sub

#Region "Grid View"
    Private Sub HandleApplySort(sender As Object, e As EventArgs)
        ' UpdateCurrentRow runs only when PostEditor reports that the value was accepted. The row
        ' is then committed to the data source at once, instead of when focus leaves the row.
        If Me.GridView1.PostEditor Then Me.GridView1.UpdateCurrentRow()
    End Sub

    Private Sub HandleCustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs)
        If e.Column.FieldName = "Rank" Then
            ' ListSourceRowIndex is zero-based, so the first list item shows rank 1 and the fourth
            ' shows 4.
            e.Value = e.ListSourceRowIndex + 1
        End If
    End Sub

    Private Sub HandleFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs)
        ConfigureButtons()
    End Sub

    Private Sub HandleRowCellStyle(sender As Object, e As RowCellStyleEventArgs)
        If e.Column.FieldName = "PointStyle" Then
            ' Rows whose style the controller forbids editing are painted light gray, and
            ' HandleGridShownEditor disables the editor for the same rows.
            If _Ctrl.CanEditPointStyle(e.RowHandle) = False Then
                e.Appearance.BackColor = Color.LightGray
            Else
                e.Appearance.BackColor = Color.Transparent
            End If
        End If
    End Sub

    Private Sub HandleGridShownEditor(sender As Object, e As EventArgs)
        If Me.GridView1.FocusedColumn.FieldName = "PointStyle" Then
            ' The editor still opens on a locked row, but it is disabled, so the style cannot be
            ' changed there.
            Me.GridView1.ActiveEditor.Properties.Enabled = _Ctrl.CanEditPointStyle(GridView1.FocusedRowHandle)
        End If
    End Sub
#End Region

#Region "Button Handlers"
    Private Sub HandleInsert(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_plus.ItemClick
        _Ctrl.InsertItem()
        SetFocusedRowAndConfigureButtons(0)
        ' Row 0 may already have had focus, and then FocusedRowChanged does not fire.
        ConfigureButtons()
    End Sub

    Private Sub HandleRemove(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_minus.ItemClick
        ' Acts on the first selected row, so a row must be selected; First throws on an empty
        ' selection.
        _Ctrl.RemoveItem(GridView1.GetSelectedRows.First)
        SetFocusedRowAndConfigureButtons(-1)
    End Sub

    Private Sub HandleMoveUp(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_up.ItemClick
        ' The controller returns the item's new index. Focusing it keeps the moved row focused and
        ' re-evaluates the buttons for its new position.
        Dim index As Integer = _Ctrl.MoveItemUp(GridView1.GetSelectedRows.First)
        SetFocusedRowAndConfigureButtons(index)
    End Sub

    Private Sub HandleMoveDown(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_down.ItemClick
        Dim index As Integer = _Ctrl.MoveItemDown(GridView1.GetSelectedRows.First)
        SetFocusedRowAndConfigureButtons(index)
    End Sub

#End Region

    ''' <summary>
    ''' Raised whenever the current controller reports a data change.
    ''' </summary>
    Public Event DataChanged As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Filter button editor used for the Criteria cells. Its shared handlers, when attached to a
    ''' filter control's events, restrict operators by field name.
    ''' </summary>
    Private Class MyFilterPanelButtonEditControl
        Inherits FilterPanelButtonEditControl

        Private Shared Sub Me_CustomerFunction_FilterPanel(sender As Object, e As DevExpress.XtraEditors.Filtering.CustomFunctionEventArgs)
            ' For Category, the string-list contains and not-contains custom functions are added
            ' to the operators offered.
            If e.PropertyName = "Category" Then
                e.Add(StringListContainsCustomFunctionOperator.FunctionName)
                e.Add(StringListNotContainsCustomFunctionOperator.FunctionName)
            End If
        End Sub

        Private Shared Sub CreateContextMenu_FilterControl_FilterPanel(sender As Object, e As DevExpress.XtraEditors.Filtering.PopupMenuShowingEventArgs)
            ' Only clause menus are trimmed. If the node is not a ClauseNode, the null-conditional
            ' chain yields Nothing and no case matches.
            If e.MenuType <> DevExpress.XtraEditors.Filtering.FilterControlMenuType.Clause Then Exit Sub
            Dim node As DevExpress.XtraEditors.Filtering.ClauseNode = TryCast(e.CurrentNode, DevExpress.XtraEditors.Filtering.ClauseNode)
            Dim propName As String = node?.Property?.Name
            Select Case propName
                ' Category hides all of these standard comparison, text and null operators,
                ' steering the user to the custom string-list functions.
                Case "Category"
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
                    e.Menu.Hide(ClauseType.[Like])
                    e.Menu.Hide(ClauseType.NotLike)

                ' DataTable and RowNumber hide range, text, null and list operators but keep
                ' Equals and DoesNotEqual.
                Case "DataTable", "RowNumber"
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
            End Select
        End Sub

        Private Shared Sub HandleInitNode_FilterPanel(sender As Object, e As DevExpress.XtraEditors.Filtering.InitNodeEventArgs)
            ' New clauses start on an operator the menu still shows: Category on the string-list
            ' contains function, and DataTable and RowNumber on Equals.
            Select Case e.PropertyName
                Case "Category"
                    e.SetOperation(StringListContainsCustomFunctionOperator.FunctionName)
                Case "DataTable", "RowNumber"
                    e.SetOperation(ClauseType.Equals)
            End Select
        End Sub

    End Class

End Class
End Namespace
