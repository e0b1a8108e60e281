' Shows a list of detonator delays in a two-column editable grid and marks rows whose delay number
' repeats an earlier row's. Assigning RowBindingList binds the list to PrimaryGrid, takes a
' binding manager for it, colours repeated rows, and then subscribes to the list's ListChanged
' event, whose handler recolours rows as items are added or changed. IsDelayNumberDuplicate is the
' one test used by every colouring pass: the first occurrence of a number counts as valid and each
' later one as a duplicate. InitializeDisplayStyle and InitializeColumns set up appearance and the
' Delay and DelayNumber columns, and both do nothing in design mode.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports CalteNor.StromaSuperGrid.Columns
Imports calmeZo.GlobalResources

Public Class PyrotechnicDelaysChartControl
    Inherits UnitSelectorColumnGrid
    ''' <summary>
    '''  Notification watchers
    ''' </summary>
    Friend WithEvents RowBindingManager As BindingManagerBase
    ''' <summary>
    ''' Collection holding items for rowgrid to display and modify.
    ''' </summary>
    Private _RowBindingList As BindingList(Of DetonatorDelay)

    'Delay time column
    Private DelayTimeColumn As ColumnDouble

    'Detonator number Column
    Private DetonatorNumberColumn As ColumnDouble

    ''' <summary>
    ''' Hidden keeps the designer from writing the list into generated form code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RowBindingList() As BindingList(Of DetonatorDelay)
        Get
            Return Me._RowBindingList
        End Get
        Set(ByVal value As BindingList(Of DetonatorDelay))
            ' At design time the new list is ignored and the getter keeps returning
            ' the previous one.
            If Me.DesignMode Then Return

            ' Unhooking first stops edits to a list that is no longer shown from recolouring this
            ' grid's rows.
            If Me._RowBindingList IsNot Nothing Then
                RemoveHandler Me._RowBindingList.ListChanged, AddressOf RowBindingListOnListChanged
            End If
            _RowBindingList = value
            ''''' NOTE: This is necessary to make low level editor controlls operational through binding.
            If _RowBindingList IsNot Nothing Then
                _RowBindingList.RaiseListChangedEvents = True
            End If
            ' The data source is set before BindingContext is asked for a manager, so the manager
            ' obtained belongs to the new list; with Nothing the grid is left unbound.
            PrimaryGrid.DataSource = _RowBindingList
            If _RowBindingList IsNot Nothing Then
                RowBindingManager = MyBase.BindingContext(Me.PrimaryGrid.DataSource)
            Else
                RowBindingManager = Nothing
            End If
            Update()
            ' Initial colouring pass: each row whose DelayNumber already appears at a lower index
            ' gets the error background, and no row is cleared here; for delay numbers [3,5,3]
            ' only the third row is coloured.
            If (_RowBindingList IsNot Nothing) AndAlso Me.PrimaryGrid.Rows.Count > 0 Then
                For i = 0 To _RowBindingList.Count - 1
                    If IsDelayNumberDuplicate(_RowBindingList.Item(i).DelayNumber, i) Then
                        DirectCast(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).CellStyles.Default, VisualStyle).Background = New Background(CalteNor.StromaGrid.GetRowErrorColor(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).FullIndex, False))
                    End If
                Next
            End If
            If _RowBindingList IsNot Nothing Then
                ' The handler is attached only after the initial pass, so it reacts just to later
                ' changes in this list.
                AddHandler _RowBindingList.ListChanged, AddressOf RowBindingListOnListChanged
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets row height 25, centred cells, hidden row and grid headers, select-on-header-click and
    ''' grey read-only cells; skipped at design time.
    ''' </summary>
    Public Sub InitializeDisplayStyle()
        If Not Me.DesignMode Then
            PrimaryGrid.ShowRowHeaders = False
            PrimaryGrid.UseAlternateColumnStyle = True
            PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.UnderlineColor = Color.Transparent
            PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.Font = New System.Drawing.Font(Me.Font, FontStyle.Bold)
            PrimaryGrid.ShowRowHeaders = False
            PrimaryGrid.ColumnHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.Select
            PrimaryGrid.DefaultRowHeight = 25
            PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
            PrimaryGrid.ReadOnly = False
            PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.Background.Color1 = Color.Gainsboro
            PrimaryGrid.Header.Visible = False
            PrimaryGrid.UseAlternateColumnStyle = True
        End If
    End Sub

    'Creates column definitions and default values
    Private Sub InitializeColumns()
        ' Delay is added as column 0 and DelayNumber as column 1, each bound to the item property
        ' named in DataPropertyName.
        If Not Me.DesignMode Then
            'Column 0
            'Delay time
            DelayTimeColumn = New ColumnDouble
            With DelayTimeColumn
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill

                'Property is hooked to data item property
                .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Delay_Time1)
                .AllowEdit = True
                .ReadOnly = False
                .DataType = GetType(Double)
                .EnableHeaderMarkup = True

                'Hide possibility to filter for this column. 
                .FilterEditType = FilterEditType.None
                ' Both units are seconds, so delays are kept and shown in seconds, with two
                ' decimals and a minimum of 0.
                .UnitConverter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.unit.second, UUBase.Common.Math.Units.Time.unit.second)
                .DisplayBaseUnits = DisplayBaseUnits

                .DisplayUnitsInHeader = True
                .DataPropertyName = "Delay"
                .DisplayTrailingZeros = True
                .DisplayedDigits = 2
                .MinAllowedValue = 0
                .ShowZeroValue = True
            End With
            'Column 1
            'Detonator number.
            DetonatorNumberColumn = New ColumnDouble
            With DetonatorNumberColumn
                .DataPropertyName = "DelayNumber"
                .Visible = True
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.DisplayedCellsExceptHeader
                'Property is hooked to data item property
                .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Delay_Number)
                .AllowEdit = True
                .ReadOnly = False
                .DataType = GetType(Double)
                .EnableHeaderMarkup = True
                .EnableFiltering = DevComponents.DotNetBar.SuperGrid.Style.Tbool.False

                'Hide possibility to filter for this column. 
                .FilterEditType = FilterEditType.None
                ' No converter and zero displayed digits: the number is shown as a whole count,
                ' yet held as Double, so IsDelayNumberDuplicate compares Double values.
                .UnitConverter = Nothing
                .DisplayBaseUnits = DisplayBaseUnits

                .DisplayUnitsInHeader = False
                .DisplayTrailingZeros = True
                .DisplayedDigits = 0
                .MinAllowedValue = 0
                .ShowZeroValue = True
            End With
            Me.PrimaryGrid.Columns.Add(DelayTimeColumn)

            Me.PrimaryGrid.Columns.Add(DetonatorNumberColumn)

        End If

        End Sub

    Private Sub RowBindingListOnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        If Me.DesignMode Then Return
        ' After an add, every row is checked again. On an add, colours are only applied, never removed.
        If (e.ListChangedType = ListChangedType.ItemAdded) Then
            ' Same additive pass as in the setter, run over the whole list because the new item
            ' may repeat a number used earlier.
            If (_RowBindingList IsNot Nothing) AndAlso Me.PrimaryGrid.Rows.Count > 0 Then
                For i = 0 To _RowBindingList.Count - 1
                    If IsDelayNumberDuplicate(_RowBindingList.Item(i).DelayNumber, i) Then
                        DirectCast(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).CellStyles.Default, VisualStyle).Background = New Background(CalteNor.StromaGrid.GetRowErrorColor(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).FullIndex, False))

                    End If
                Next
            End If
        Else
            ' Every row is evaluated again, whatever position the event reports.
            If _RowBindingList Is Nothing Then Return
            ' The bound is the smaller of the list and grid row counts, so no grid row beyond
            ' those present is indexed.
            For i = 0 To System.Math.Min(_RowBindingList.Count, Me.PrimaryGrid.Rows.Count) - 1
                ' A row that no longer repeats an earlier number has its Background reset to
                ' Nothing; for example in [3,5,3], changing the third number to 7 clears that row
                ' on the resulting change event.
                If Not IsDelayNumberDuplicate(Me.RowBindingList.Item(i).DelayNumber, i) Then
                    DirectCast(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).CellStyles.Default, VisualStyle).Background = Nothing
                Else
                    If IsDelayNumberDuplicate(Me.RowBindingList.Item(i).DelayNumber, i) Then
                        DirectCast(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).CellStyles.Default, VisualStyle).Background = New Background(CalteNor.StromaGrid.GetRowErrorColor(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).FullIndex, False))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns true if the number given is already used by a row before the given index, false if not.
    ''' </summary>
    Private Function IsDelayNumberDuplicate(ByVal ThePerfNumber As Double, ByVal excludedIndex As Integer) As Boolean
        ' With no list bound, no number is reported as a duplicate.
        If RowBindingList Is Nothing Then Return False
        For i As Integer = 0 To RowBindingList.Count - 1
            ' Exact Double equality is used, and every item is scanned but only a match at a lower
            ' index counts; so index 0 is never a duplicate, and in [3,5,3] index 2 is (matching
            ' index 0) while index 0 is not.
            If (RowBindingList(i).DelayNumber = ThePerfNumber) Then
                If i < excludedIndex Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Repeats the setter's colouring pass with a standard EventHandler signature; like the add
    ''' case it only applies the error colour and never clears it.
    ''' </summary>
    Private Sub BindingManagerDataSource(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.DesignMode Then
            If (_RowBindingList IsNot Nothing) AndAlso Me.PrimaryGrid.Rows.Count > 0 Then
                For i = 0 To _RowBindingList.Count - 1
                    If IsDelayNumberDuplicate(_RowBindingList.Item(i).DelayNumber, i) Then
                        DirectCast(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).CellStyles.Default, VisualStyle).Background = New Background(CalteNor.StromaGrid.GetRowErrorColor(DirectCast(Me.PrimaryGrid.Rows(i), GridRow).FullIndex, False))
                    End If
                Next
            End If
        End If
    End Sub
End Class
