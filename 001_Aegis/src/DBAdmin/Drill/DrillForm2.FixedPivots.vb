Imports DevComponents.DotNetBar
Imports UUBase.Common.Classes
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports Guid = System.Guid

Namespace DBAdmin.Drill
Partial Public Class DrillForm2
    Inherits ChildFormSuperClass
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit
    Implements ITabbedDocument
    Implements INotifyPropertyChanged 'Implement the INotifyPropertyChanged interface for data binding

#Region "Event Handlers (Private Methods) "


    ''' <summary>
    ''' Bound to SelectionChangeCommitted, despite the method name.
    ''' </summary>
    Private Sub DumpConventionCombobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DumpConventionCombobox.SelectionChangeCommitted
        Dim lNewConvention As AngularConverter

        'Provide the new convention from the selected item
        If DumpConventionCombobox.SelectedItem Is Nothing Then
            ' Without a selected item the drill keeps its current convention and the textboxes are
            ' left as they are.
            Exit Sub
        End If

        lNewConvention = CType(DumpConventionCombobox.SelectedValue, AngularConverter)

        ' The convention is stored on the drill first, and then applied to the limit textboxes.
        DrillRig.DumpAngularConvention = lNewConvention


        SetAngularIsCharacteristic(lNewConvention)

    End Sub

    Private Sub SetAngularIsCharacteristic(pUnit As AngularConverter)
        'Use with caution!! only affects the limits that are used fo angular characteristic input
        'this dos NOT affect global angular units


        DumpBackwardLimitTextbox.AngularConvention = pUnit

        DumpForwardLimitTextbox.AngularConvention = pUnit
        ' A convention has been chosen, so the dump limits can now be edited or deleted.
        EditDumpButton.Enabled = True

        DeleteDumpButton.Enabled = True


    End Sub

    Private Sub SetRotationAngularIsCharacteristic(pUnit As AngularConverter)
        'Use with caution!! only affects the limits that are used fo angular characteristic input
        'this dos NOT affect global angular units
        'Only affects rotation limits.


        RotationLeftAngleLimitTextbox.AngularConvention = pUnit


        RotationRightAngleLimitTextbox.AngularConvention = pUnit


        ' As with the dump limits, setting a convention enables editing and deleting the rotation
        ' limits.
        EditRotationButton.Enabled = True
        DeleteRotationButton.Enabled = True

    End Sub

    Private Sub BitDiameterGrid_SelectionChanged() Handles BitDiameterGridControl.SelectionChanged
        'Set state of remove collection button
        RemoveSelectedBitDiameterButton.Enabled = BitDiameterGridControl.SelectedElements.Count > 0

        'Only allow confirming when the rig has hole diameters
        OkButton.Enabled = (DrillRig.AvailableHoleDiameters.Count > 0)


    End Sub

    ''' <summary>
    ''' The checkbox means "apply limits", so the stored ignore flag is its inverse.
    ''' </summary>
    Private Sub ApplyRotationLimitsGroupbox_CheckedChanged(sender As Object, e As EventArgs) Handles ApplyRotationLimitsGroupbox.CheckChanged
        'Flip the boolean, which means the limits on rotation will be ignored
        DrillRig.IgnoreRotationLimit = Not ApplyRotationLimitsGroupbox.Checked
    End Sub


    Private Sub LoadFixedPivot()
        'Ensure the checkbox reflects the rig setting
        UseFixedPivotsCheckBox.Checked = DrillRig.UseFixedPivots

        'Ensure the enabled status is reflected in the form
        SetFixedPivotControlStatus(UseFixedPivotsCheckBox.Checked)

        ' The handler is attached only after Checked has been set above, so loading the rig
        ' setting does not fire the change handler.
        AddHandler UseFixedPivotsCheckBox.CheckedChanged, AddressOf UseFixedPivotsCheckBox_CheckedChanged

        AddHandler FixedPivotGrid.RowSetDefaultValues, AddressOf FixedPivotGrid_GridRowSetDefaultValues

        LoadFixedPivots()

    End Sub

    Private Sub SetFixedPivotControlStatus(pEnabled As Boolean)
        'Sets all fixed pivot controls to the supplied status

        FixedPivotsGroupbox.Enabled = pEnabled

        'Update the enabled state
        NeutralPivotOffsetDistanceTextbox.Enabled = pEnabled
        AddFixedPivotButton.Enabled = pEnabled
        RemoveFixedPivotButton.Enabled = pEnabled
        FixedPivotGrid.Enabled = pEnabled


    End Sub

    Private Sub ClearGrid(ByVal pGrid As GridPanel)
        'Remove old content
        'Do not set SelectedObject to nothing, else code will stop here
        'First delete rows

        'Remove
        If pGrid Is Nothing OrElse pGrid.Rows.Count = 0 Then
            Exit Sub
        End If

        'Must be solved differently, as SuperGrid will otherwise alter the Rows item, and throw an exception

        Using lEnumerator As IEnumerator(Of GridElement) = pGrid.Rows.GetEnumerator

            Dim lGridRow As GridRow
            ' Rows are only marked here and purged after the loop, because removing rows while
            ' enumerating lets SuperGrid alter the Rows collection and throw.
            Do Until Not lEnumerator.MoveNext
                lGridRow = lEnumerator.Current

                ' The insert row is kept so the grid still offers a blank row for new entries.
                If lGridRow.IsInsertRow = False Then
                    lGridRow.IsDeleted = True
                End If

            Loop

        End Using

        'Purge all rows that have been marked as deleted.
        pGrid.PurgeDeletedRows()

    End Sub


    Private Sub LoadFixedPivots()

        Dim lLengthConverter As New LengthConverter(Length.Unit.metre, Length.Unit.millimetre)

        Dim lGrid As GridPanel = FixedPivotGrid.PrimaryGrid



        ' Column settings below are reapplied on every reload, after the old rows are cleared.
        ClearGrid(lGrid)

        'Apply settings
        lGrid.Columns("FixedPivotCoordinate").CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        lGrid.Columns("FixedPivotNeutralRotationDistance").CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter


        Dim lMaxHoleRadiusColumn As GridColumn = lGrid.Columns("HorizontalOffsetC")
        lMaxHoleRadiusColumn.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter

        lMaxHoleRadiusColumn.EditorType = GetType(GridNumericUpDownEditControl)

        Dim lEditControl As GridNumericUpDownEditControl = lMaxHoleRadiusColumn.EditControl
        lEditControl.Minimum = 0
        ' The up-down editor limits the maximum hole count to 0 through 1000, in steps of 1.
        lEditControl.Maximum = 1000
        lEditControl.DecimalPlaces = 0
        lEditControl.Increment = 1


        'Nothing more to show if the drill has no fixed pivots
        If DrillRig Is Nothing OrElse DrillRig.FixedPivots Is Nothing OrElse DrillRig.FixedPivots.Count = 0 Then
            Exit Sub
        Else

            Dim lRow As GridRow
            Using lEnumerator As IEnumerator(Of Pivot) = DrillRig.FixedPivots.GetEnumerator

                Dim lAngle As Double
                Dim lDistance As Double

                Dim lPivot As UUBase.Common.Core.Pivot

                Do Until Not lEnumerator.MoveNext
                    lPivot = lEnumerator.Current

                    'Get the pivot location
                    lAngle = lPivot.LocalPoint.x
                    lDistance = lPivot.LocalPoint.y

                    ' Display values are converted from base units only when the form is not
                    ' showing base units; ApplyGridChangesToPivots reverses this.
                    If DisplayBaseUnits = False Then
                        lAngle = lLengthConverter.ConvertFromBase(lAngle)
                    End If

                    If DisplayBaseUnits = False Then
                        lDistance = lLengthConverter.ConvertFromBase(lDistance)
                    End If

                    'Add the new row.
                    lRow = New GridRow(lAngle, lDistance, lPivot.MaximumHoleCount)
                    lGrid.Rows.Add(lRow)
                Loop
            End Using
        End If

    End Sub


    Private Sub AddFixedPivot()
        ' The zero values match the Double, Double, Integer types that ApplyGridChangesToPivots
        ' casts to.
        Me.FixedPivotGrid.PrimaryGrid.Rows.Add(New GridRow(0.0, 0.0, 0))

        ' Writing the grid back straight away stores the new pivot on the rig and reloads the
        ' grid.
        ApplyGridChangesToPivots()

    End Sub

    Private Sub AddFixedPivotButton_Click(sender As Object, e As EventArgs) Handles AddFixedPivotButton.Click
        AddFixedPivot()
    End Sub

    Private Sub RemovePivot(sender As Object, e As EventArgs) Handles RemoveFixedPivotButton.Click
        RemoveSelectedFixedPivots()
    End Sub

    Private Sub RemoveSelectedFixedPivots()
        'Removes all selected rows
        'Do not delete the "insert new row"

        Dim lSelectedRows As SelectedElementCollection

        lSelectedRows = FixedPivotGrid.PrimaryGrid.GetSelectedRows

        Using lEnumerator As IEnumerator(Of GridElement) = lSelectedRows.GetEnumerator

            Dim lRow As GridRow
            Do Until Not lEnumerator.MoveNext
                lRow = lEnumerator.Current

                'Do not delete insert rows
                If lRow.IsInsertRow = False Then
                    ' Rows are only marked here; ApplyGridChangesToPivots skips them and its
                    ' reload purges them.
                    lRow.IsDeleted = True
                End If

            Loop

        End Using

        ApplyGridChangesToPivots()

    End Sub


#Region "Grid Context Menu"

    Private Sub CreateContextMenu()
        'Create the context menu
        Dim lInsertMenuButton As ButtonItem
        Dim lDeleteMenuButton As ButtonItem
        Dim lCopyMenuButton As ButtonItem
        Dim lPasteMenuButton As ButtonItem
        Dim lSelectAllMenuButton As ButtonItem

        lInsertMenuButton = New ButtonItem("", My.Resources.UI_Strings.str_Add) With {.Image = My.Resources.Resources.add_16x16}
        ' BeginGroup starts a new group, splitting the menu into add/delete, copy/paste and select
        ' all.
        lInsertMenuButton.BeginGroup = True
        AddHandler lInsertMenuButton.Click, AddressOf AddMenuOption

        lDeleteMenuButton = New ButtonItem("", My.Resources.UI_Strings.str_Delete) With {.Image = My.Resources.Resources.document_flat_delete2}
        AddHandler lDeleteMenuButton.Click, AddressOf DeleteMenuOption

        lCopyMenuButton = New ButtonItem("", My.Resources.UI_Strings.str_Copy) With {.Image = My.Resources.Resources.clipboard_copy}
        lCopyMenuButton.BeginGroup = True
        AddHandler lCopyMenuButton.Click, AddressOf CopyMenuOption

        lPasteMenuButton = New ButtonItem("", My.Resources.UI_Strings.str_Paste) With {.Image = My.Resources.Resources.clipboard_paste_16x16}
        AddHandler lPasteMenuButton.Click, AddressOf PasteMenuOption

        lSelectAllMenuButton = New ButtonItem("", My.Resources.UI_Strings.str_Select_All)
        lSelectAllMenuButton.BeginGroup = True
        AddHandler lSelectAllMenuButton.Click, AddressOf SelectAllOnFixedPivotGrid

        mAddCommandBarItem = New ButtonItem
        mAddCommandBarItem.SubItems.AddRange(New BaseItem() {lInsertMenuButton, lDeleteMenuButton, lCopyMenuButton, lPasteMenuButton, lSelectAllMenuButton})

        mSuperGridContextMenuBar = New ContextMenuBar
        mSuperGridContextMenuBar.Items.Add(mAddCommandBarItem)

    End Sub

    Private Sub AddMenuOption(sender As Object, e As EventArgs)
        'Called when zig context menu add is clicked
        AddFixedPivot()
    End Sub

    Private Sub DeleteMenuOption(sender As Object, e As EventArgs)
        'Called when zig context menu delete is clicked
        RemoveSelectedFixedPivots()
    End Sub


    Private Sub CopyMenuOption(sender As Object, e As EventArgs)
        FixedPivotGrid_CopySelectedToClipboard()
    End Sub

    Private Sub PasteMenuOption(sender As Object, e As EventArgs)
        FixedPivotGrid_PasteFromClipboard()
    End Sub

    Private Sub SelectAllOnFixedPivotGrid(sender As Object, e As EventArgs)
        For Each lRow As GridRow In FixedPivotGrid.PrimaryGrid.Rows
            ' Deleted and insert rows are skipped so they never join a copy or delete.
            If lRow.IsDeleted = False AndAlso lRow.IsInsertRow = False Then
                lRow.IsSelected = True
            End If
        Next

    End Sub

    Private Sub SuperGrid1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FixedPivotGrid.MouseDown

        Dim lElement As Object
        Dim lGrid As GridPanel
        Dim lCell As GridCell

        'Use the rightmouse button to display the context menu
        If e.Button = MouseButtons.Right Then

            lElement = FixedPivotGrid.GetElementAt(e.Location)
            If TypeOf lElement Is GridCell Then

                lGrid = FixedPivotGrid.PrimaryGrid

                'Look through the selected cells
                For Each lCell In lGrid.SelectedCells
                    If lCell.IsReadOnly Then
                        Exit For
                    End If
                Next

                ' The menu is built once, on the first right-click over a cell, and reused after
                ' that.
                If mAddCommandBarItem Is Nothing Then
                    CreateContextMenu()
                End If

                'Pop up the menugrid
                mAddCommandBarItem.Popup(Control.MousePosition)

            End If

        End If

    End Sub


#End Region


    Private Sub FixedPivotGrid_RowValidated(sender As Object, e As GridRowValidatedEventArgs)
        ApplyGridChangesToPivots()

    End Sub

    Private Sub ApplyGridChangesToPivots()
        'The opposite of LoadFixedPivots - it converts the grid to a Pivot definition

        If FixedPivotGrid.PrimaryGrid.Rows.Count <= 0 Then
            DrillRig.FixedPivots = Nothing
        Else

            'Get each line of the grid
            Dim lPivotList As New List(Of Pivot)
            Dim lTransverseDistance As Double
            Dim lMaximumHoleCount As Integer

            Dim lRow As GridRow
            Dim lCell As GridCell

            For Each lRow In FixedPivotGrid.PrimaryGrid.Rows

                If lRow.IsDeleted = False AndAlso lRow.IsInsertRow = False Then

                    Dim lAngle As Double = 0
                    lCell = lRow.Cells(0)
                    If lCell.IsValueNull = False Then
                        ' DirectCast needs the cell to hold a boxed Double exactly, which is why
                        ' new rows are created with 0.0 values.
                        lAngle = DirectCast(lCell.Value, Double)
                    End If

                    'Get the transverse distance
                    lTransverseDistance = 0
                    lCell = lRow.Cells(1)
                    If lCell.IsValueNull = False Then
                        lTransverseDistance = DirectCast(lCell.Value, Double)
                    End If

                    lMaximumHoleCount = 0
                    lCell = lRow.Cells(2)
                    If lCell.IsValueNull = False Then
                        ' CInt accepts the editor's numeric value as well as the Integer 0 that
                        ' AddFixedPivot seeds this cell with.
                        lMaximumHoleCount = CInt(lCell.Value)
                    End If

                    Dim LenConv As LengthConverter = New LengthConverter(Length.Unit.metre, Length.Unit.millimetre)

                    'Must convert to baseunits before doing other work
                    If DisplayBaseUnits = False Then
                        'Convert to base units before setting location
                        lAngle = LenConv.ConvertToBase(lAngle)
                        lTransverseDistance = LenConv.ConvertToBase(lTransverseDistance)
                    End If

                    Dim lNewLocation As New UUBase.Common.Math.Geometry.Point2(lAngle, lTransverseDistance)

                    Dim lPivot As New Pivot(lNewLocation, lMaximumHoleCount)

                    lPivotList.Add(lPivot)
                End If

            Next

            DrillRig.FixedPivots = lPivotList

        End If

        ' Reloading clears the grid, which purges rows already marked deleted and rebuilds the
        ' display from the stored pivots.
        LoadFixedPivots()

    End Sub

#End Region


End Class
End Namespace
