' Shows a list of WireframeConditionalStyle items as an editable grid with add, remove, move-up
' and move-down buttons. Setup wraps the list in a WireframeConditionalStyleGridController, binds
' the grid to the controller's DataSource and assigns custom editors to the Criteria, SliceVisible
' and PolygonStyle columns. Each button asks the controller to change the list, then refreshes the
' grid and moves focus. The controller also decides which buttons are enabled and which rows may
' edit their polygon style. The controller's DataChanged is passed on as this control's
' DataChanged, and Setup must run before any button or grid handler, since dataProvider is Nothing
' until then.
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Aegis.Controls.PolygonStyle
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls
Imports DevExpress.XtraEditors.Repository

Namespace Controls.XtraGrid
Partial Public Class WireframeConditionalStyleGrid

    ''' <summary>
    ''' Created by Setup and used by every later method; it owns the list and the rules for
    ''' inserting, removing, moving and editing rows.
    ''' </summary>
    Private dataProvider As WireframeConditionalStyleGridController

    ''' <summary>
    ''' Raised from OnDataChanged whenever the controller reports a change, with this control as the
    ''' sender.
    ''' </summary>
    Event DataChanged As EventHandler(Of EventArgs)

    Public Sub Setup(data As List(Of WireframeConditionalStyle))
        dataProvider = New WireframeConditionalStyleGridController(data)
        AddHandler dataProvider.DataChanged, AddressOf OnDataChanged
        With GridControl1
            .DataSource = dataProvider.DataSource
            With CType(.MainView, GridView)
                ' PopulateColumns makes a column for each bindable property of the row type, so
                ' the Criteria, SliceVisible and PolygonStyle lookups below depend on those
                ' property names; if one is missing, the lookup returns Nothing and the next line
                ' throws.
                .PopulateColumns()
                .RowHeight = 30
                .OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
                .OptionsFilter.AllowFilterEditor = False
                .OptionsView.ShowGroupPanel = False
                .ColumnPanelRowHeight = 40
                .OptionsView.ColumnAutoWidth = False
#Disable Warning BC42016 ' Type conversion from 'DetailsEditControl' to 'IAnyControlEdit' in copying the value of 'ByRef' parameter 'control' back to the matching argument.
                ' The Criteria cells are edited through a DetailsEditControl hosted in an
                ' any-control repository item.
                Dim details As New DevExpress.XtraEditors.CustomEditor.RepositoryItemAnyControl With {.Control = New DetailsEditControl}
#Enable Warning BC42016 ' Type conversion from 'DetailsEditControl' to 'IAnyControlEdit' in copying the value of 'ByRef' parameter 'control' back to the matching argument.
                ' The two custom editors and the check box share this handler, so each change is
                ' written to the row as it happens rather than when the cell loses focus.
                AddHandler details.EditValueChanged, AddressOf Editor_EditValueChanged
#Disable Warning BC42016 ' Type conversion from 'PolygonOptionsXtraGridEditor' to 'IAnyControlEdit' in copying the value of 'ByRef' parameter 'control' back to the matching argument.
                Dim styleEditor As New DevExpress.XtraEditors.CustomEditor.RepositoryItemAnyControl With {.Control = New PolygonOptionsXtraGridEditor}
#Enable Warning BC42016 ' Type conversion from 'PolygonOptionsXtraGridEditor' to 'IAnyControlEdit' in copying the value of 'ByRef' parameter 'control' back to the matching argument.
                AddHandler styleEditor.EditValueChanged, AddressOf Editor_EditValueChanged

                Dim reSliceVisible As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
                GridControl1.RepositoryItems.Add(reSliceVisible)
                AddHandler reSliceVisible.EditValueChanged, AddressOf Editor_EditValueChanged
                AddHandler reSliceVisible.MouseDown, AddressOf ReSliceVisibleMouseDown

                ' Rank is an unbound Integer column with no backing property; its values come from
                ' GridView1_CustomUnboundColumnData. It is inserted at index 0 after
                ' PopulateColumns so it comes first, and it cannot be edited.
                Dim rank As New Columns.GridColumn With {.Caption = calmeZo.GlobalResources.Localizable.Common.str_rank,
                                                      .FieldName = "Rank", .UnboundDataType = GetType(Integer),
                                                      .Visible = True, .VisibleIndex = 0}
                rank.OptionsColumn.AllowEdit = False
                .Columns.Insert(0, rank)

                Dim colCriteria As Columns.GridColumn = .Columns("Criteria")
                colCriteria.Caption = calmeZo.GlobalResources.Localizable.Common.str_criteria
                colCriteria.ColumnEdit = details
                colCriteria.OptionsColumn.ReadOnly = True
                colCriteria.OptionsFilter.AllowFilter = False
                colCriteria.OptionsColumn.AllowSort = DefaultBoolean.False
                ' Together with AutoFillColumn below, these bounds let the Criteria column take up
                ' spare width, but only within 200 to 445 pixels.
                colCriteria.MinWidth = 200
                colCriteria.MaxWidth = 445

                Dim colDisplayonMap As Columns.GridColumn = .Columns("SliceVisible")
                colDisplayonMap.Caption = calmeZo.GlobalResources.Localizable.Common.str_slice_visible
                colDisplayonMap.ColumnEdit = reSliceVisible
                colDisplayonMap.OptionsColumn.AllowSize = False
                colDisplayonMap.OptionsColumn.AllowSort = DefaultBoolean.False
                ' No-wrap is set before GetBestWidth so the best width is measured for the whole
                ' caption on one line; the cap of 60 set next then limits how wide that column can
                ' get.
                colDisplayonMap.AppearanceHeader.TextOptions.WordWrap = WordWrap.NoWrap
                colDisplayonMap.Width = colDisplayonMap.GetBestWidth
                colDisplayonMap.MaxWidth = 60

                Dim colPolygonStyle As Columns.GridColumn = .Columns("PolygonStyle")
                colPolygonStyle.Caption = calmeZo.GlobalResources.Localizable.Common.str_slice_style
                colPolygonStyle.ColumnEdit = styleEditor
                colPolygonStyle.MinWidth = 90

                .AutoFillColumn = colCriteria

                ' Runs after every editor and width rule is set, so the fitted widths take them
                ' into account.
                .BestFitColumns()
            End With
            ' Called directly here because the FocusedRowChanged handler is only attached a few
            ' lines below, so no event would set the buttons' first state.
            UpdateCommandButtonState()

            ' These handlers are attached only after the columns exist; CustomUnboundColumnData is
            ' what fills the Rank column.
            AddHandler GridView1.CustomUnboundColumnData, AddressOf GridView1_CustomUnboundColumnData
            AddHandler GridView1.FocusedRowChanged, AddressOf GridView1_FocusedRowChanged
            AddHandler GridView1.RowCellStyle, AddressOf GridView1_RowCellStyle
            AddHandler GridView1.ShownEditor, AddressOf GridView1_ShownEditor
        End With
    End Sub

    ''' <summary>
    ''' The refresh comes first so the grid shows the controller's changed list before focus is set;
    ''' otherwise the handle could point at a row from the old order. A value of -1 is not a valid
    ''' row, so focus is left on no row.
    ''' </summary>
    Private Sub SetSelectedRow(selectedRow As Integer)
        GridControl1.RefreshDataSource()
        GridView1.FocusedRowHandle = selectedRow
    End Sub

    ''' <summary>
    ''' The controller judges the focused handle as given, so a negative handle (no focused row)
    ''' also gets an answer from it.
    ''' </summary>
    Private Sub UpdateCommandButtonState()
        Dim focused = GridView1.FocusedRowHandle
        btn_minus.Enabled = dataProvider.CanRemoveItem(focused)
        btn_up.Enabled = dataProvider.CanMoveItemUp(focused)
        btn_down.Enabled = dataProvider.CanMoveItemDown(focused)
    End Sub

    ''' <summary>
    ''' Re-raised with Me as the sender, so listeners see the grid control and not the controller.
    ''' </summary>
    Private Sub OnDataChanged(sender As Object, e As EventArgs)
        RaiseEvent DataChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A press on the re-slice box ticks or clears it at once, without a first click to open
    ''' the cell's editor; the change then goes through Editor_EditValueChanged like any edit.
    ''' </summary>
    Private Sub ReSliceVisibleMouseDown(sender As Object, e As MouseEventArgs)
        ' The sender is the check box editor that is active in the cell; any other sender, or a
        ' button other than the left one, is ignored.
        Dim edit = TryCast(sender, DevExpress.XtraEditors.CheckEdit)
        If edit Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        edit.Checked = Not edit.Checked
    End Sub

    ''' <summary>
    ''' PostEditor writes the active editor's value into the row and returns True only if that
    ''' worked; only then is the row committed with UpdateCurrentRow.
    ''' </summary>
    Private Sub Editor_EditValueChanged(sender As Object, e As EventArgs)
        If GridView1.PostEditor Then
            GridView1.UpdateCurrentRow()
        End If
    End Sub

    Private Sub GridView1_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs)
        If e.Column.FieldName = "Rank" Then
            ' Rank is the item's position in the source list plus one, so the first item shows 1.
            ' It follows list order, not the order the rows appear in the view.
            e.Value = e.ListSourceRowIndex + 1
        End If
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
        UpdateCommandButtonState()
    End Sub

    ''' <summary>
    ''' Gray marks PolygonStyle cells the controller won't let the user edit; Transparent lets the
    ''' normal background show for the rest.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)
        If e.Column.FieldName = "PolygonStyle" Then
            If dataProvider.CanEditPolygonStyle(e.RowHandle) Then
                e.Appearance.BackColor = System.Drawing.Color.Transparent
            Else
                e.Appearance.BackColor = System.Drawing.Color.LightGray
            End If
        End If
    End Sub

    ''' <summary>
    ''' The gray style only signals the rule; disabling the shown editor here is what actually stops
    ''' the edit in those rows.
    ''' </summary>
    Private Sub GridView1_ShownEditor(sender As Object, e As EventArgs)
        If GridView1.FocusedColumn.FieldName = "PolygonStyle" Then
            GridView1.ActiveEditor.Properties.Enabled = dataProvider.CanEditPolygonStyle(GridView1.FocusedRowHandle)
        End If
    End Sub

    ''' <summary>
    ''' Focus goes to row 0 after the controller inserts the new item.
    ''' </summary>
    Private Sub btn_plus_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_plus.ItemClick
        dataProvider.InsertItem()
        SetSelectedRow(0)
        ' Row 0 may already have had focus, and then FocusedRowChanged does not fire.
        UpdateCommandButtonState()
    End Sub

    Private Sub btn_minus_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_minus.ItemClick
        ' Acts on the first selected row handle; after removal, focus is set to -1 so no row stays
        ' focused.
        dataProvider.RemoveItem(GridView1.GetSelectedRows().First())
        SetSelectedRow(-1)
    End Sub

    Private Sub btn_up_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_up.ItemClick
        ' MoveItemUp returns the row to focus, so focus follows the moved item to its new place;
        ' the down button works the same way.
        Dim selectedRow = dataProvider.MoveItemUp(GridView1.GetSelectedRows().First())
        SetSelectedRow(selectedRow)
    End Sub

    Private Sub btn_down_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btn_down.ItemClick
        Dim selectedRow = dataProvider.MoveItemDown(GridView1.GetSelectedRows().First())
        SetSelectedRow(selectedRow)
    End Sub


#Region "Criteria Control"

    ''' <summary>
    ''' A filter-panel edit control for the Criteria column. Its handlers choose the value editor
    ''' for List(Of [Enum]) properties, add list-contains functions for PolygonStyle, trim the
    ''' clause menu and set each new clause's starting operation.
    ''' </summary>
    Private Class DetailsEditControl
        Inherits calmeZo.UI.Controls.UserControls.CriteriaControls.FilterPanelButtonEditControl

        Private repositoryItemButtonEdit As DevExpress.XtraEditors.CustomEditor.RepositoryItemAnyControl

        Private Sub CustomEditValueEditor(sender As Object, e As DevExpress.XtraEditors.Filtering.CustomValueEditorArgs)
            ' The check uses Is, an exact type match, so a list of one particular enum type such
            ' as List(Of SomeEnum) is a different type and does not get this editor.
            If e.PropertyType Is GetType(System.Collections.Generic.List(Of [Enum])) Then
                e.RepositoryItem = repositoryItemButtonEdit
            End If
        End Sub

        Private Sub CustomFunction(sender As Object, e As DevExpress.XtraEditors.Filtering.CustomFunctionEventArgs)
            If e.PropertyName = "PolygonStyle" Then
                ' Adds the string-list contains and not-contains functions to the operations
                ' offered for PolygonStyle clauses.
                e.Add(Aegis.DevExpressUtilities.StringListContainsCustomFunctionOperator.FunctionName)
                e.Add(Aegis.DevExpressUtilities.StringListNotContainsCustomFunctionOperator.FunctionName)
            End If
        End Sub


        Private Sub CustomPopupMenuShowing(sender As Object, e As DevExpress.XtraEditors.Filtering.PopupMenuShowingEventArgs)
            ' Applies only to clause menus. It removes comparison, text-pattern, range, set and
            ' year clauses for every property; for PolygonStyle it also removes equality and
            ' null-or-empty, so that property keeps the custom functions added in CustomFunction.
            If e.MenuType = DevExpress.XtraEditors.Filtering.FilterControlMenuType.Clause Then
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Greater)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.GreaterOrEqual)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Less)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.LessOrEqual)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Contains)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.DoesNotContain)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsNull)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsNotNull)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsBeyondThisYear)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsLaterThisYear)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Like)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.NotLike)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Between)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.NotBetween)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.AnyOf)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.NoneOf)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.BeginsWith)
                e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.EndsWith)
                ' If the current node is not a ClauseNode, the null-conditional chain gives
                ' Nothing, the comparison yields Nothing, and the If treats that as False.
                Dim node = TryCast(e.CurrentNode, DevExpress.XtraEditors.Filtering.ClauseNode)
                Dim property_ = node?.[Property]
                If property_?.Name = "PolygonStyle" Then
                    e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.Equals)
                    e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.DoesNotEqual)
                    e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsNullOrEmpty)
                    e.Menu.Hide(DevExpress.Data.Filtering.Helpers.ClauseType.IsNotNullOrEmpty)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Sets the operation a new clause starts with: PolygonStyle starts with the list-contains
        ''' function and Criteria starts with Equals; other properties keep the filter control's
        ''' default.
        ''' </summary>
        Private Sub CustomInitNode(sender As Object, e As DevExpress.XtraEditors.Filtering.InitNodeEventArgs)
            If e.PropertyName = "PolygonStyle" Then
                e.SetOperation(Aegis.DevExpressUtilities.StringListContainsCustomFunctionOperator.FunctionName)
            ElseIf e.PropertyName = "Criteria" Then
                e.SetOperation(DevExpress.Data.Filtering.Helpers.ClauseType.Equals)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Adapts an enumeration combo box to IAnyControlEdit, so a grid any-control editor can host
    ''' it, with EditValue mapped onto SelectedEnumValue.
    ''' </summary>
    Private Class MyEditControl
        Inherits CalteNor.EnumerationComboBox
        Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit

        Public Event EditValueChanged As EventHandler Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.EditValueChanged

        ''' <summary>
        ''' Any change in the combo's selection is reported as an edit-value change, which is the
        ''' event the hosting repository item listens for.
        ''' </summary>
        Private Sub MyEnumerationComboBox_SelectedValueChanged(sender As Object, e As EventArgs) Handles Me.SelectedValueChanged
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Shadows Property EditValue As Object Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.EditValue
            Get
                Return SelectedEnumValue
            End Get
            Set(value As Object)
                ' A value that is not an Enum becomes Nothing through TryCast. The event is raised
                ' on every set, even when the value does not change.
                Dim newValue = TryCast(value, [Enum])
                Me.SelectedEnumValue = newValue
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' With SupportsDraw False and Draw empty, this control draws nothing itself when it is not
        ''' the active editor.
        ''' </summary>
        Public ReadOnly Property SupportsDraw As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SupportsDraw
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property AllowBorder As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowBorder
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property AllowBitmapCache As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowBitmapCache
            Get
                Return False
            End Get
        End Property

        Public Sub Draw(cache As DevExpress.Utils.Drawing.GraphicsCache, viewInfo As DevExpress.XtraEditors.CustomEditor.AnyControlEditViewInfo) Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.Draw

        End Sub

        Public Sub SetupAsDrawControl() Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SetupAsDrawControl

        End Sub

        Public Sub SetupAsEditControl() Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SetupAsEditControl

        End Sub

        Public Function CalcSize(graphics1 As Graphics) As System.Drawing.Size Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.CalcSize
            ' Always reports a size of 700 by 20, whatever graphics object is passed.
            Return New System.Drawing.Size(700, 20)
        End Function

        Public Function GetDisplayText(editValue As Object) As String Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.GetDisplayText
            ' No display text is supplied, so a cell that is not being edited shows no text from
            ' this control.
            Return String.Empty
        End Function

        ''' <summary>
        ''' No key is claimed, so keys are left to the grid. AllowClick below returns True for any
        ''' point, so every click goes to the hosted control.
        ''' </summary>
        Public Function IsNeededKey(e As KeyEventArgs) As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.IsNeededKey
            Return False
        End Function

        Public Function AllowClick(p As Point) As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowClick
            Return True
        End Function
    End Class


#End Region

End Class

End Namespace
