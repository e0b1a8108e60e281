' Shows a detonator's leg lengths in an editable grid with a length column, a color column and a
' hidden column bound to each item itself. A caller assigns RowBindingList, which binds the list
' to PrimaryGrid, caches its BindingManagerBase and subscribes to the list's events. The Detonator
' property supplies the color given to each newly added row. InitializeDisplayStyle and AddColumns
' set up the grid's look and its columns. While painting, the cell-style handler shades a row with
' the error color when its length is zero or occurs more than once in the list, and with the
' alternating color otherwise.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports System.Windows.Forms.Application
Imports CalteNor.StromaSuperGrid

Partial Public Class LegLengthsChartControl

#Region "Private"


#Region " Columns "
    ''' <summary>
    ''' Bound to LegLength, with a meter-to-feet converter and two displayed digits. MinAllowedValue
    ''' of 0.0 still accepts zero, which the row shading then marks as an error.
    ''' </summary>
    Private _ColLegLength As CalteNor.StromaSuperGrid.Columns.ColumnDouble

    Private _ColColor As CalteNor.GridColumnColor
#End Region

    'A cached reference to the control's BindingManagerBase.
    Private _BindingManager As BindingManagerBase

    ''' <summary>
    ''' The RowBindingList setter attaches and detaches this list's ListChanged and AddingNew
    ''' handlers itself.
    ''' </summary>
    Private WithEvents _Rows As BindingList(Of UUBase.Common.Core.DetonatorLegLength)

    ''' <summary>
    ''' Only read when a row is added. When it is Nothing, new rows get HotPink.
    ''' </summary>
    Private _detonator As UUBase.Common.Core.Detonator

#End Region

#Region "Databinding"

    Friend Property BindingManager() As BindingManagerBase
        Get
            Return _BindingManager
        End Get
        Set(ByVal value As BindingManagerBase)
            _BindingManager = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RowBindingList() As BindingList(Of UUBase.Common.Core.DetonatorLegLength)
        Get
            Return _Rows
        End Get
        Set(ByVal value As BindingList(Of UUBase.Common.Core.DetonatorLegLength))
            ' The handlers are removed from the old list first, so its events stop reaching this
            ' control once the list is replaced.
            If _Rows IsNot Nothing Then
                RemoveHandler _Rows.ListChanged, AddressOf RowBindingList_ListChanged
            End If
            If _Rows IsNot Nothing Then
                RemoveHandler _Rows.AddingNew, AddressOf RowBindingList_OnAddingNew
            End If
            _Rows = value
            ' Turned on so that additions and edits raise ListChanged, which the color assignment
            ' for new rows depends on.
            If _Rows IsNot Nothing Then _Rows.RaiseListChangedEvents = True
            Me.PrimaryGrid.DataSource = _Rows
            ' Caches the manager for the grid's data source. It is Nothing whenever no list is
            ' bound.
            BindingManager = If(_Rows IsNot Nothing, Me.BindingContext(Me.PrimaryGrid.DataSource), Nothing)
            Me.Update()
            ' The handlers are attached only after the grid has been rebound, so they follow the
            ' new list.
            If _Rows IsNot Nothing Then
                AddHandler _Rows.AddingNew, AddressOf RowBindingList_OnAddingNew
            End If
            If _Rows IsNot Nothing Then
                AddHandler _Rows.ListChanged, AddressOf RowBindingList_ListChanged
            End If
        End Set
    End Property

#End Region


#Region " Public Methods "

    Public WriteOnly Property Detonator() As UUBase.Common.Core.Detonator
        Set(ByVal value As UUBase.Common.Core.Detonator)
            _detonator = value
        End Set
    End Property


    ''' <summary>
    ''' Initialize the grid once.
    ''' This function assumes the grid has been setup in the designer.
    ''' </summary>
    Public Sub InitializeDisplayStyle()
        '
        ' Set individual grid properties.
        '
        Me.PrimaryGrid.ShowRowHeaders = False
        Me.PrimaryGrid.UseAlternateColumnStyle = True


        ' Change the visual style of the group box.
        ' This particular change hides the group header underline and bolds the font.
        Me.PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.UnderlineColor = Color.Transparent
        Me.PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.Font = New Font(Font, FontStyle.Bold)

        ' Hide the row headers.
        Me.PrimaryGrid.ShowRowHeaders = False

        ' Clicking a column header selects instead of sorting.
        Me.PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select

        '
        ' Set the default settings for a row.
        '
        Me.PrimaryGrid.DefaultRowHeight = 25
        ' Center the text in each cell.
        Me.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Alignment = Alignment.MiddleCenter
        ' Allow editing of the grid.
        Me.PrimaryGrid.ReadOnly = False
        ' Read-only cells get a gray background.
        Me.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.Background.Color1 = Color.Gainsboro
        ' The header should not be visible.
        Me.PrimaryGrid.Header.Visible = False

        Me.PrimaryGrid.UseAlternateColumnStyle = True

    End Sub

    Private Sub AddColumns()

        _ColLegLength = New CalteNor.StromaSuperGrid.Columns.ColumnDouble() With {
            .AutoSizeMode = ColumnAutoSizeMode.DisplayedCellsExceptHeader,
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Leg_Lengths1),
            .AllowEdit = True,
            .[ReadOnly] = False,
            .DataType = GetType(Double),
            .EnableHeaderMarkup = True,
            .FilterEditType = FilterEditType.None,
            .UnitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Feet),
            .DisplayBaseUnits = Me.DisplayBaseUnits,
            .DisplayUnitsInHeader = True,
            .DataPropertyName = "LegLength",
            .DisplayTrailingZeros = True,
            .DisplayedDigits = 2,
            .MinAllowedValue = 0.0,
            .ShowZeroValue = True
        }

        ' The color stays editable but is left out of filtering.
        _ColColor = New CalteNor.GridColumnColor(My.Resources.UI_Strings.str_Color) With {
            .AutoSizeMode = ColumnAutoSizeMode.AllCells,
            .DataPropertyName = "Color",
            .[ReadOnly] = False,
            .EnableFiltering = Tbool.False,
            .FilterEditType = FilterEditType.None
        }

        '
        ' Our column that holds the object will be hidden and used to store the object.
        '
        Dim colObject As New GridColumn() With {
            .DataPropertyName = "Self",
            .Visible = False
        }

        ' The add order sets the column order: length, then color, then the hidden Self column.
        Me.PrimaryGrid.Columns.Add(_ColLegLength)
        Me.PrimaryGrid.Columns.Add(_ColColor)
        Me.PrimaryGrid.Columns.Add(colObject)

    End Sub

#End Region

#Region "Grouping event done during edit"
    Private Sub RowBindingList_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Changes reported for the Color property return early, including any raised by the
        ' assignment below. The check is an exact match on the display name.
        If e.PropertyDescriptor IsNot Nothing Then
            If String.Equals(e.PropertyDescriptor.DisplayName, "Color") Then
                Return
            End If
        End If

        ' A newly added row takes the detonator's display color, or HotPink when no detonator has
        ' been set. For example, appending a row at index 4 sets RowBindingList(4).Color.
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded Then
            Me.RowBindingList(e.NewIndex).Color = If(_detonator IsNot Nothing, _detonator.DetonatorDisplayColor, Color.HotPink)
        End If

    End Sub
    Private Sub RowBindingList_OnAddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs)
        ' Repaints the control right away as a row is about to be added.
        Me.Update()
    End Sub

#End Region

#Region "Validation "

    ''' <summary>
    ''' Returns True when some row other than ingoreRowIndex has exactly aLegLength. With lengths 3,
    ''' 5, 3, a value of 3 and index 0 finds index 2 and returns True; a value of 5 and index 1
    ''' returns False. The test is exact Double equality, and an unbound list gives False.
    ''' </summary>
    Private Function IsDuplicatedLegLength(ByVal aLegLength As Double, ByVal ingoreRowIndex As Integer) As Boolean

        If _Rows Is Nothing Then
            Return False
        End If
        Dim size As Integer = _Rows.Count - 1
        For i As Integer = 0 To size

            If _Rows(i).LegLength <> aLegLength Then
                Continue For
            End If
            If i = ingoreRowIndex Then
                Continue For
            End If
            Return True

        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when aLegLength occurs at least twice, because the first match is skipped
    ''' and the second one returns. With lengths 3, 5, 3, a value of 3 gives True and a value of 5
    ''' gives False.
    ''' </summary>
    Private Function IsDuplicatedLegLength(ByVal aLegLength As Double) As Boolean

        If _Rows Is Nothing Then
            Return False
        End If
        Dim size As Integer = _Rows.Count - 1
        Dim ingoreAmout As Integer = 0
        For i As Integer = 0 To size

            If _Rows(i).LegLength <> aLegLength Then
                Continue For
            End If
            If ingoreAmout = 0 Then
                ' Ignore the first.
                ingoreAmout += 1
                Continue For
            End If

            Return True

        Next

        Return False

    End Function

#End Region

#Region "Shading Rows"

    Private Sub PrimaryGrid_GetCellStyle(ByVal sender As Object, ByVal e As GridGetCellStyleEventArgs)
        If e.GridCell Is Nothing Then
            Return
        End If

        Dim aRow As GridRow = e.GridCell.GridRow
        If aRow Is Nothing Then
            Return
        End If

        ' The shading below is skipped when the row's data item is not a DetonatorLegLength.
        Dim aDetonatorLegLength As UUBase.Common.Core.DetonatorLegLength = TryCast(aRow.DataItem, UUBase.Common.Core.DetonatorLegLength)


        If aDetonatorLegLength Is Nothing Then
            Return
        End If

        ' Detail rows keep the style they already have.
        If aRow.IsDetailRow Then Return
        ' Both colors are picked by row index, so normal rows alternate shades.
        Dim errorColor As Color = CalteNor.StromaGrid.GetRowErrorColor(aRow.Index, True)
        Dim normalColor As Color = CalteNor.StromaGrid.GetRowStandardAlternatingColor(aRow.Index, True)
        ' A zero or repeated length marks the row as an error. Each call scans the whole list once
        ' for every assignment, and the chosen color is written both to the event's style and to
        ' the row's default cell style.
        e.Style.Background.Color1 =
            If(aDetonatorLegLength.LegLength = 0 OrElse Me.IsDuplicatedLegLength(aDetonatorLegLength.LegLength),
            errorColor, normalColor)
        aRow.CellStyles.Default.Background.Color1 =
            If(aDetonatorLegLength.LegLength = 0 OrElse Me.IsDuplicatedLegLength(aDetonatorLegLength.LegLength),
            errorColor, normalColor)

    End Sub


#End Region
End Class
