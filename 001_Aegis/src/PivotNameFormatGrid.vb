' Edits a list of PivotNameFormatSettings rows in a SuperGrid. InitializeControls builds a style
' column and X, Y and rotation columns, each bound by a PI_ constant. InitializaDataSource binds
' the settings' NameTextFormats list and keeps the settings object. The add and remove buttons
' then change that same list in place, bracketed by BeginDataUpdate and EndDataUpdate and followed
' by Refresh and UpdateCollections, so nothing happens until a data source has been set.
Imports CalteNor

Public Class PivotNameFormatGrid

#Region "Statics"
#Region "Grid Info"

#Region "Text Offset"
    ''' <summary>
    ''' Columns are kept as fields so that InitializeControls can look up their display indices when
    ''' it places the Offset group header.
    ''' </summary>
    Private columnText As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private columnX As CalteNor.GridColumnDoubleWithUnits
    Private columnY As CalteNor.GridColumnDoubleWithUnits
    Private columnRot As CalteNor.GridColumnDoubleWithUnits
#End Region


#End Region
#End Region

    ''' <summary>
    ''' Settings object whose NameTextFormats list is the grid's DataSource. The add and remove
    ''' handlers return early while it is Nothing, and they call its UpdateCollections after each
    ''' edit.
    ''' </summary>
    Private currentSettings As PivotPointDisplaySettings

    Protected Overrides Sub InitializeDatabindings()
        MyBase.InitializeDatabindings()
    End Sub

    Protected Overrides Sub InitializeControls()
        Dim columnGroupOffset As DevComponents.DotNetBar.SuperGrid.ColumnGroupHeader

        MyBase.InitializeControls()

        ' Each column's DataPropertyName is a PI_ constant, so it must equal the matching property
        ' name on PivotNameFormatSettings for the cell to bind.
        columnText = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Style) With {
            .DataPropertyName = PivotNameFormatSettings.PI_TEXT_STYLE,
            .EditorType = GetType(CalteNor.EditControlTextStylePickerButton),
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.None,
            .FillWeight = 30}
        ' X and Y use identical length converter and default unit settings, so a change to one
        ' should normally be made to both.
        columnX = New CalteNor.GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_per_slot_hole_table_x) With {
            .DataPropertyName = PivotNameFormatSettings.PI_X_OFFSET
        }
        columnX.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1)
        columnX.DefaultMetricUnit = 1
        columnX.DefaultImperialUnit = 3
        columnX.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        columnY = New CalteNor.GridColumnDoubleWithUnits(My.Resources.UI_Strings.String860) With {
            .DataPropertyName = PivotNameFormatSettings.PI_Y_OFFSET
        }
        columnY.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1)
        columnY.DefaultMetricUnit = 1
        columnY.DefaultImperialUnit = 3
        columnY.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        columnRot = New CalteNor.GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Rotation) With {
            .DataPropertyName = PivotNameFormatSettings.PI_ROTATION
        }
        ' Rotation uses an angle converter and sets no metric or imperial default unit, unlike X
        ' and Y.
        columnRot.UnitConverter = New UUBase.Common.Math.Units.AngleConventionConverter(0, 0)
        columnRot.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill

        ' The columns must be in the collection before GetDisplayIndex is called below, and the
        ' order they are added sets their display order.
        SuperGridControl1.PrimaryGrid.Columns.Add(columnText)
        SuperGridControl1.PrimaryGrid.Columns.Add(columnX)
        SuperGridControl1.PrimaryGrid.Columns.Add(columnY)
        SuperGridControl1.PrimaryGrid.Columns.Add(columnRot)

        columnGroupOffset = New DevComponents.DotNetBar.SuperGrid.ColumnGroupHeader With {
                        .MinRowHeight = 0,
                        .Name = My.Resources.UI_Strings.str_Offset,
                        .HeaderText = My.Resources.UI_Strings.str_Offset
                    }
        ' The group runs from X's display index through Rotation's, so the Offset header covers X,
        ' Y and rotation, three columns, but not the style column.
        columnGroupOffset.StartDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(columnX)
        columnGroupOffset.EndDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(columnRot)
        SuperGridControl1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(columnGroupOffset)
        SuperGridControl1.PrimaryGrid.ColumnHeader.RowHeight = 30
    End Sub

    ''' <summary>
    ''' With Nothing, or with no NameTextFormats list, this returns at once and leaves any earlier
    ''' binding and currentSettings as they were.
    ''' </summary>
    Public Sub InitializaDataSource(settings As RingViewPivotPointDisplaySettings)
        If settings Is Nothing OrElse settings.NameTextFormats Is Nothing Then Return
        currentSettings = settings
        SuperGridControl1.PrimaryGrid.DataSource = settings.NameTextFormats
        ' UpdateCollections runs after the list is bound and before the grid is redrawn.
        settings.UpdateCollections()
        SuperGridControl1.Refresh()
    End Sub

    Private Sub addRowItem(sender As Object, e As EventArgs) Handles btn_addRow.Click
        ' The list comes back from DataSource, so the new row is added to the very list the
        ' settings object holds.
        Dim datasource As List(Of PivotNameFormatSettings) = SuperGridControl1.PrimaryGrid.DataSource
        If datasource Is Nothing OrElse currentSettings Is Nothing Then Return
        ' The BeginDataUpdate and EndDataUpdate pair brackets the direct List change before the
        ' grid is refreshed.
        SuperGridControl1.PrimaryGrid.BeginDataUpdate()
        datasource.Add(New PivotNameFormatSettings)
        SuperGridControl1.PrimaryGrid.EndDataUpdate()
        SuperGridControl1.Refresh()
        currentSettings.UpdateCollections()
    End Sub

    Private Sub removeRowItem(sender As Object, e As EventArgs) Handles btn_removeRow.Click
        Dim source As List(Of PivotNameFormatSettings) = SuperGridControl1.PrimaryGrid.DataSource
        ' Removal is refused when only one row is left, so this button never empties the list. For
        ' example, with a Count of 1 the handler returns at once.
        If source Is Nothing OrElse currentSettings Is Nothing OrElse source.Count = 1 OrElse SuperGridControl1.PrimaryGrid.GetSelectedRows.Count = 0 Then Return
        ' Only the first selected row is removed, and its RowIndex is used as the position in the
        ' list.
        Dim first As DevComponents.DotNetBar.SuperGrid.GridContainer = TryCast(SuperGridControl1.PrimaryGrid.GetSelectedRows.Item(0), DevComponents.DotNetBar.SuperGrid.GridContainer)

        If first Is Nothing Then Return
        SuperGridControl1.PrimaryGrid.BeginDataUpdate()
        source.RemoveAt(first.RowIndex)
        SuperGridControl1.PrimaryGrid.EndDataUpdate()

        ' After removal down to one row, the button is disabled until a later selection change
        ' finds more than one row.
        If source.Count <= 1 Then
            btn_removeRow.Enabled = False
        End If

        SuperGridControl1.Refresh()
        currentSettings.UpdateCollections()
    End Sub

    Private Sub handleSelectionChange(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridEventArgs) Handles SuperGridControl1.SelectionChanged
        Dim savedPivotSettings As List(Of PivotNameFormatSettings) = SuperGridControl1.PrimaryGrid.DataSource
        If savedPivotSettings Is Nothing Then Return
        ' The button is enabled only when a row is selected and at least two rows exist, which
        ' matches the guards in removeRowItem.
        If e.GridPanel.GetSelectedRows.Count > 0 AndAlso savedPivotSettings.Count > 1 Then
            btn_removeRow.Enabled = True
        Else
            btn_removeRow.Enabled = False
        End If
    End Sub

End Class
