' A user control that lists icon-to-item mappings in a SuperGrid, lets the user edit them, and
' marks duplicates. Its data and events come from an SVGMarkerGridController that is created on
' first use. Controller events rebind the grid, refresh the icon editor's arguments, or re-run the
' duplicate check. The add, add-explosives and remove buttons change the controller's DataList
' rather than the grid itself. After each binding the first two name cells are locked and
' duplicates are checked, and each selection change decides whether rows can be removed.
Imports System.ComponentModel
Imports CalteNor
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase

Public Class SVGMarkerGrid
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Both columns are kept as fields so that IconColumn's EditorParams can be replaced later,
    ''' when the controller announces a new IconSet.
    ''' </summary>
    Private NameColumn, IconColumn As GridColumn

    ''' <summary>
    ''' Background colour for the Name cell of any row whose name is duplicated.
    ''' </summary>
    Private ReadOnly WarningColor As Drawing.Color = Drawing.Color.Firebrick

    Private _controller As SVGMarkerGridController

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public ReadOnly Property Controller As SVGMarkerGridController
        Get
            ' The controller is built lazily on first access, and its three handlers are attached
            ' only then, so each event is subscribed exactly once.
            If _controller Is Nothing Then
                _controller = New SVGMarkerGridController
                AddHandler _controller.PropertyChanged, AddressOf Controller_PropertyChanged
                AddHandler _controller.MappingListChanged, AddressOf Controller_MappingListChanged
                AddHandler _controller.MappingPropertyChanged, AddressOf Controller_MappingPropertyChanged
            End If

            Return _controller
        End Get
    End Property


    Private Sub RemoveDataBindings()
        Me.DataBindings.Clear()
        Me.SuperGridControl1.DataBindings.Clear()
    End Sub

    Private Sub SetColumnsUp()
        With Me.SuperGridControl1.PrimaryGrid
            .ShowRowHeaders = False
            .UseAlternateRowStyle = True
            .SelectionGranularity = SelectionGranularity.Row
            .InitialSelection = RelativeSelection.None
            .InitialActiveRow = RelativeRow.None
            .AutoGenerateColumns = False
            .ColumnDragBehavior = ColumnDragBehavior.None

            'Setting the alignment for the DEFAULT CELLS:
            .DefaultVisualStyles.CellStyles.Default.Padding = New Style.Padding(2, 0, 2, 0)
        End With

        With Me.SuperGridControl1.PrimaryGrid

            'default stuff
            .EnterKeySelectsNextRow = True
            .ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.None
            ' This overrides the False set in the first block, so row headers do show, and the
            ' error image set in CheckEditComponent has somewhere to appear.
            .ShowRowHeaders = True
            .ShowRowDirtyMarker = False
            .RowHeaderWidth = 22
            .ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.Selector
            .SortCycle = SortCycle.AscDescNone

            'setting up the shape name
            NameColumn = New GridColumn(My.Resources.UI_Strings.str_Explosive) With {
                .DataPropertyName = NameOf(SVGMarkerGridController.GridMappingWrapper.Name),
                .Name = NameOf(SVGMarkerGridController.GridMappingWrapper.Name),
                .HeaderText = My.Resources.UI_Strings.str_Explosive_Name,
                .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
                .ReadOnly = False,
                .ColumnSortMode = ColumnSortMode.None
            }
            ' Grey text marks the name cells that EnsureDefaultNotEdited makes read-only.
            NameColumn.CellStyles.ReadOnly.TextColor = Drawing.Color.DimGray


            'setting up the icon only column 
            IconColumn = New GridColumn(NameOf(SVGIconMapping.Icon)) With {
                .DataPropertyName = NameOf(SVGIconMapping.Icon),
                .AutoSizeMode = ColumnAutoSizeMode.None,
                .ReadOnly = False,
                .ColumnSortMode = ColumnSortMode.None,
                .Width = 40,
                .EditorType = GetType(CalteNor.EditControlSVGGalleryButton)
            }

            ' Name is added first, so Cells(0) in EnsureDefaultNotEdited refers to the name cell.
            .Columns.Add(NameColumn)
            .Columns.Add(IconColumn)
        End With

    End Sub

    ''' <summary>
    ''' The new row has an empty ItemID and borrows its icon from the controller's DefaultMapping.
    ''' </summary>
    Private Sub btn_addRow_Click(sender As Object, e As EventArgs) Handles btn_addRow.Click

        'adds a default to the mappings

        Controller.DataList.Add(New SVGMarkerGridController.GridMappingWrapper(New SVGIconMapping() With {.ItemID = String.Empty, .Icon = Controller.DefaultMapping.Icon}))
    End Sub
    Private Sub btn_removeRow_Click(sender As Object, e As EventArgs) Handles btn_removeRow.Click
        ' The selected rows are gathered before anything is removed, so the selection is read
        ' before the bound list changes. Rows whose DataItem is not a wrapper are ignored.
        Dim toRemove = New List(Of SVGMarkerGridController.GridMappingWrapper)

        For Each row As GridRow In SuperGridControl1.PrimaryGrid.SelectedRows
            Dim matchingIcon = TryCast(row.DataItem, SVGMarkerGridController.GridMappingWrapper)

            If matchingIcon IsNot Nothing Then
                toRemove.Add(matchingIcon)
            End If

        Next

        Controller.DataList.RemoveRange(toRemove)

    End Sub

    Private Sub btn_add_explosives_Click(sender As Object, e As EventArgs) Handles btn_add_explosives.Click
        'let's call the select explosives form and then chuck the selected names into the shtib

        Dim form = New SelectExplosivesForm(Controller.GlobalSettings) With {
            .StartPosition = FormStartPosition.CenterParent
        }

        ' The dialog is modal, so SelectedExplosives is read only after it closes. Each entry
        ' becomes a mapping whose ItemID is the explosive's Name and whose icon is the default
        ' icon.
        form.ShowDialog(Me.ParentForm)

        Dim listOfItems = New List(Of SVGMarkerGridController.GridMappingWrapper)

        For Each exp In form.SelectedExplosives

            listOfItems.Add(New SVGMarkerGridController.GridMappingWrapper(New SVGIconMapping() With {.ItemID = exp.Name, .Icon = Controller.DefaultMapping.Icon}))

        Next

        form.Dispose()

        ' All the new rows are added in one AddRange call after the form has been disposed.
        Controller.DataList.AddRange(listOfItems)

    End Sub


    Private Sub Controller_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' A new DataList rebinds the grid. A new IconSet rebuilds the gallery editor's arguments
        ' from that set and the SVG icons path.
        If e.PropertyName = NameOf(Controller.DataList) Then
            Me.SuperGridControl1.PrimaryGrid.DataSource = Controller.DataList
        ElseIf e.PropertyName = NameOf(Controller.IconSet) Then
            IconColumn.EditorParams = {New EditControlSVGGalleryButton.SVGGalleryButtonInputArguments(Controller.IconSet, ProjectConstants.SVGIconsPath)}
        End If
    End Sub

    ''' <summary>
    ''' A change to the list, or to any single mapping, re-runs the duplicate check, so the marks
    ''' follow the user's edits.
    ''' </summary>
    Private Sub Controller_MappingListChanged(sender As Object, e As EventArgs)
        CheckEditComponent()
    End Sub

    Private Sub Controller_MappingPropertyChanged(sender As Object, e As EventArgs)
        CheckEditComponent()
    End Sub


    Private Sub UpdateUIState() Handles SuperGridControl1.SelectionChanged
        'if there is no thing selectaed and there are some things, disable...

        Dim selectedBlast = SuperGridControl1.GetSelectedRows.Where(Function(r) CType(r, GridRow).DataItem Is Controller.DefaultMapping).Count > 0
        ' Both tests compare references with Is. Removal is allowed only when at least one row is
        ' selected and none of the selected rows holds the DefaultMapping or EmptyMapping object.
        ' For example, selecting the default row together with any other row disables the button.
        Dim selectedMultipleRows = SuperGridControl1.GetSelectedRows.Where(Function(r) CType(r, GridRow).DataItem Is Controller.EmptyMapping).Count > 0

        btn_removeRow.Enabled = (SuperGridControl1.GetSelectedRows.Count > 0) AndAlso Not selectedBlast AndAlso Not selectedMultipleRows
    End Sub

    Private Sub EnsureDefaultNotEdited() Handles SuperGridControl1.DataBindingComplete

        'this procedure ensures the FIRST and the SECOND rows are NOT editable

        Dim firstRow As GridRow = CType(Me.SuperGridControl1.PrimaryGrid.Rows.First, GridRow)

        ' The code expects the grid to hold at least two rows after binding, and locks the name
        ' cell of the first two.
        Dim secondRow As GridRow = CType(Me.SuperGridControl1.PrimaryGrid.Rows(1), GridRow)

        firstRow.Cells(0).ReadOnly = True
        secondRow.Cells(0).ReadOnly = True

        CheckEditComponent()

    End Sub

    Private Sub CheckEditComponent()
        'this procedure checks the dups:

        Dim dups = Controller.GetDuplicateMappings()


        ' The rows are copied with ToList before the loop, and any row whose DataItem is not a
        ' wrapper is skipped.
        For Each row As GridRow In Me.SuperGridControl1.PrimaryGrid.Rows.ToList


            Dim dp = TryCast(row.DataItem, SVGMarkerGridController.GridMappingWrapper)

            If dp Is Nothing Then Continue For

            Dim text = String.Empty
            ' A row is flagged only when its Name is not empty and matches the Key of a group
            ' returned by GetDuplicateMappings. If two rows are both named "X" and a group keyed
            ' "X" is returned, both rows are marked.
            If Not String.IsNullOrEmpty(dp.Name) AndAlso dups.Any(Function(x) x.Key = dp.Name) Then
                text = My.Resources.UI_Strings.str_Cannot_have_more_than_one_mapping_with
            End If

            row.InfoText = text

            'setting the colour of the FIRST CELL:
            row.RowStyles.Default.RowHeaderStyle.InfoRowImage = If(Not String.IsNullOrEmpty(text), My.Resources.error_red_small_16x16, Nothing)
            ' When the text is empty, all three marks are reset: the info text, the header image,
            ' and the background, which goes back to an empty Color. This clears the marks once a
            ' duplicate is resolved.
            row.Cells(NameOf(SVGMarkerGridController.GridMappingWrapper.Name)).CellStyles.Default.Background.Color1 = If(String.IsNullOrEmpty(text), New Drawing.Color(), WarningColor)


        Next
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged with the given property name, using this control as the sender.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

End Class
