' Edits one detonator, or shows it read-only with a button that adds it to the database. The
' constructor binds the form's inputs to the detonator and wraps its delay and leg-length lists in
' two BindingLists. Each ListChanged handler then rebuilds the detonator's list from the grid
' rows, keeping only the first occurrence of each value. DisplayBaseUnits follows the active
' project's metric setting through a binding and re-initialises the unit inputs when it changes.
' The copy buttons write the fields and grid rows to the clipboard as tab- or comma-delimited
' text.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports CalteNor
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Namespace DBAdmin.Detonator
''' <summary>
''' A tabbed document whose DisplayBaseUnits, Detonator and DocumentTabName setters raise
''' PropertyChanged, so WinForms bindings that target these properties stay in sync.
''' </summary>
Public Class DetonatorForm3
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit
    Implements ITabbedDocument
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shows the detonator for editing, or, read-only, with the button that adds it to the
    ''' database.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Detonator, ByVal isReadOnly As Boolean)
        InitializeComponent()
        ' Set first: SetDataBindings binds to _global.ActiveProject, and the save button reads
        ' _global.ActiveRepository.
        _global = globalSettings
        ' The detonator must be assigned before SetDataBindings and the two table set-ups, because
        ' they all read Me.Detonator.
        Detonator = item
        DisplayItem = item
        grid_name_and_id.BindDetonator(item)
        LegLengthsChartControl1.Detonator = item
        SetDataBindings()
        SetUpPyrotechnicDelayTable()
        SetUpLegLenthTable()
        ' Called directly because the DisplayBaseUnits setter runs this only when the value
        ' changes. If the bound project value equals the default False, the unit inputs would
        ' otherwise never be initialised.
        HandleDisplayBaseUnitsChange()
        ' The two states are opposites: a pyrotechnic detonator enables scatter and the delay
        ' table, and any other detonator enables the maximum delay.
        ToggleReadOnlyState(item.IsPyrotechnic)
        TogglePyrotechnicDelaysState(Not item.IsPyrotechnic)
        ' The save button appears only in the read-only view, and in that view all four editing
        ' panels are disabled.
        btn_save_to_db.Visible = isReadOnly
        For Each panel As Control In {panel_identification, panel_characteristics, panel_leg_lengths, panel_pyro}
            panel.Enabled = Not isReadOnly
        Next
    End Sub

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive ListChanged, and assigning a new list to
    ''' the field moves the handlers to it.
    ''' </summary>
    Private WithEvents _delay_binding_list As BindingList(Of DetonatorDelay)
    Private WithEvents _leg_binding_list As BindingList(Of DetonatorLegLength)

    ''' <summary>
    ''' Starts at 0, and the two digit buttons keep it between 0 and 15.
    ''' </summary>
    Private _ShownMaxDecimals As Integer

    ''' <summary>
    ''' The constant must match the property name exactly, because it is used as the target property
    ''' of the bindings.
    ''' </summary>
    Public Const PI_DISPLAYBASEUNITS = "DisplayBaseUnits"
    Private _DisplayBaseUnits As Boolean = False
    Public Property DisplayBaseUnits As Boolean Implements UUBase.Common.Math.Units.IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            ' Without this guard, the two-way binding to the project would re-initialise the
            ' inputs and raise PropertyChanged even when nothing changed.
            If _DisplayBaseUnits <> value Then
                _DisplayBaseUnits = value
                HandleDisplayBaseUnitsChange()
                OnPropertyChanged(PI_DISPLAYBASEUNITS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only dui_slack receives the DisplayBaseUnits flag. Scatter and maximum delay are rebuilt
    ''' with fixed percent and millisecond converters whatever the flag is.
    ''' </summary>
    Private Sub HandleDisplayBaseUnitsChange()
        'Handle outside of the table
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_delay_scatter}, New PercentConverter(Percent.Unit.Decimal), 0, 1)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_max_delay}, New TimeConverter(Time.Unit.millisecond), 1, 0)
        ControlExtensions.Initialize(dui_slack, New LengthConverter(Length.Unit.ft, Length.Unit.kft), 1, 3, DisplayBaseUnits, 2)

    End Sub

    Public Overloads ReadOnly Property AllowMultipleInstances As Boolean Implements ITabbedDocument.AllowMultipleInstances
        Get
            Return False
        End Get
    End Property

    Public Property DisplayItem As Object Implements ITabbedDocument.DisplayItem
    Public Property GridControl As Stroma.Grid.GridControl Implements ITabbedDocument.GridControl

    Public Const PI_DETONATOR = "Detonator"
    Private _detonator As UUBase.Common.Core.Detonator
    Public Property Detonator As UUBase.Common.Core.Detonator
        Get
            Return _detonator
        End Get
        Set(value As UUBase.Common.Core.Detonator)
            ' Compares references, so assigning the same object does not raise PropertyChanged.
            If Me._detonator IsNot value Then
                Me._detonator = value
                OnPropertyChanged(PI_DETONATOR)
            End If
        End Set
    End Property

    Public Const PI_DOCUMENTTABNAME = "DocumentTabName"
    Private _DocumentTabName As String
    ''' <summary>
    ''' Retrieves and sets the Tab Name for the TabbedDocument
    ''' </summary>
    Public Property DocumentTabName As String _
    Implements ITabbedDocument.DocumentTabName
        Get
            Return _DocumentTabName
        End Get
        Set(value As String)
            ' String.Compare treats two Nothing values as equal, so a tab name that stays Nothing
            ' raises no event. Any change also sets the form's Text, which is the tab caption.
            If String.Compare(Me._DocumentTabName, value) <> 0 Then
                Me._DocumentTabName = value
                Me.Text = Me._DocumentTabName
                OnPropertyChanged(PI_DOCUMENTTABNAME)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This writes IsPyrotechnic back directly as well as through the binding. The max-delay state
    ''' follows the electronic radio button, not this one.
    ''' </summary>
    Private Sub rdo_non_electronic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo_non_electronic.CheckedChanged
        If Me.Detonator IsNot Nothing Then
            Me.Detonator.IsPyrotechnic = rdo_non_electronic.Checked
        End If
        ToggleReadOnlyState(rdo_non_electronic.Checked())
        TogglePyrotechnicDelaysState(rdo_eletronic_delay.Checked())
    End Sub

    Private Sub btn_pyrotechnic_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pyrotechnic_add.Click
        Me.AddNewPyrotechnicRow()
    End Sub

    Private Sub btn_pyrotechnic_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pyrotechnic_delete.Click
        Me.DeleteSelectedPyrotechnicDelayRows()

    End Sub

    Private Sub btn_leg_length_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_leg_length_add.Click
        Me.AddNewLegLengthsRow()
    End Sub

    Private Sub btn_leg_length_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_leg_length_remove.Click
        Me.DeleteSelectedLegLengthRow()
    End Sub

    ''' <summary>
    ''' The plain copy and the Excel copy both use a tab as the delimiter.
    ''' </summary>
    Private Sub btn_copy_Click(sender As System.Object, e As System.EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
        My.Computer.Clipboard.SetText(CopyDataToString(vbTab.ToCharArray.First))
    End Sub

    Private Sub btn_copy_CopyCSVClick(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        My.Computer.Clipboard.SetText(CopyDataToString(",".ToCharArray.First))
    End Sub

    Private Sub btn_options_ShowUnitSelectorsCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged
        ShowUnitSelectors(Me, btn_options.ShowUnitSelectorsChecked)
        Me.LegLengthsChartControl1.DisplayUnitSelector = btn_options.ShowUnitSelectorsChecked
        Me.PyrotechnicDelaysChartControl1.DisplayUnitSelector = btn_options.ShowUnitSelectorsChecked

    End Sub

    ''' <summary>
    ''' ChangeNumberOfDecimals is still called at the limit of 15, so the display is re-applied even
    ''' when the count does not change.
    ''' </summary>
    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        If Me._ShownMaxDecimals < 15 Then
            Me._ShownMaxDecimals += 1
        End If
        ChangeNumberOfDecimals(Me, Me._ShownMaxDecimals)
    End Sub

    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        If Me._ShownMaxDecimals > 0 Then
            Me._ShownMaxDecimals -= 1
        End If
        ChangeNumberOfDecimals(Me, Me._ShownMaxDecimals)
    End Sub

    Private Sub btn_options_ShowTrailingZerosCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
        Me.LegLengthsChartControl1.DisplayTrailingZeros = btn_options.ShowTrailingZeroesChecked
    End Sub

    Private Sub btn_save_to_db_Click(sender As Object, e As EventArgs) Handles btn_save_to_db.Click

        ' Adds the current detonator to the active repository's detonator collection; the form is
        ' passed in as the dialog owner.
        DatabaseDialogHelpers(Of UUBase.Common.Core.Detonator).AddItemToDatabase(_global.ActiveRepository.Detonators,
                                                        _global,
                                                        Me,
                                                        Me.Detonator)

    End Sub

#Region "Detonator Charactics Features"

    ''' <summary>
    ''' True enables the maximum-delay input and its label, and False makes the input read-only as
    ''' well.
    ''' </summary>
    Private Sub TogglePyrotechnicDelaysState(ByVal value As Boolean)
        dui_max_delay.Enabled = value
        dui_max_delay.IsInputReadOnly = Not value
        LabelMaximumDelay.Enabled = value
    End Sub

    ''' <summary>
    ''' Despite the name, True makes the scatter input, the delay grid, its context menu and the
    ''' add/delete buttons editable.
    ''' </summary>
    Private Sub ToggleReadOnlyState(ByVal value As Boolean)
        dui_delay_scatter.Enabled = value
        dui_delay_scatter.IsInputReadOnly = Not value
        LabelScatter.Enabled = value
        PyrotechnicDelaysChartControl1.PrimaryGrid.ReadOnly = Not value
        ' The grid may have no context menu, so it is checked before use.
        If PyrotechnicDelaysChartControl1.CellContextMenu IsNot Nothing Then
            PyrotechnicDelaysChartControl1.CellContextMenu.Enabled = value
        End If
        btn_pyrotechnic_add.Enabled = value
        btn_pyrotechnic_delete.Enabled = value

    End Sub

#End Region

#Region "General Detonator Properties "

    ''' <summary> 
    '''Sets up the Detonator Form 
    '''</summary>
    Private Sub SetDataBindings()
        ' Each control's bindings are cleared before adding new ones. WinForms throws if the same
        ' property is bound twice, so this lets the method run again.
        Me.DataBindings.Clear()
        Me.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, _global.ActiveProject, Project.METRIC_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))

        ' The tab name follows the detonator's name, and the DocumentTabName setter copies it into
        ' the form caption.
        Me.DataBindings.Add(New Binding(PI_DOCUMENTTABNAME, Me.Detonator, Detonator.PI_NAME, True, DataSourceUpdateMode.OnPropertyChanged))

        Me.PyrotechnicDelaysChartControl1.DataBindings.Clear()
        Me.PyrotechnicDelaysChartControl1.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, _global.ActiveProject, Project.METRIC_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        Me.LegLengthsChartControl1.DataBindings.Clear()
        Me.LegLengthsChartControl1.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, _global.ActiveProject, Project.METRIC_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        Me.dui_delay_scatter.DataBindings.Clear()
        ' The numeric inputs bind their base value and write back only on validation, not on every
        ' keystroke.
        Me.dui_delay_scatter.DataBindings.Add( _
            New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, _
                        Me.Detonator, _
                        Detonator.PI_DELAY_SCATTER, _
                        True, _
                        DataSourceUpdateMode.OnValidation))

        Me.dui_max_delay.DataBindings.Clear()
        Me.dui_max_delay.DataBindings.Add( _
            New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, _
                        Me.Detonator, _
                        Detonator.PI_ELECTRONIC_MAX_DELAY, _
                        True, _
                        DataSourceUpdateMode.OnValidation))

        Me.dui_slack.DataBindings.Clear()
        Me.dui_slack.DataBindings.Add( _
            New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, _
                        Me.Detonator, _
                        Detonator.PI_SLACK_LOAD_CORRECTION, _
                        True, _
                        DataSourceUpdateMode.OnValidation))

        Me.rdo_non_electronic.DataBindings.Clear()
        Me.rdo_non_electronic.DataBindings.Add(New Binding(NameOf(rdo_non_electronic.Checked), Me.Detonator, Detonator.PI_IS_PYROTECHNIC, True, DataSourceUpdateMode.OnPropertyChanged))


        Me.DetonatorColorPicker.DataBindings.Clear()
        Me.DetonatorColorPicker.DataBindings.Add(New Binding(CustomColorPickerButton.PI_SELECTED_COLOR, Me.Detonator, Detonator.PI_DETONATORCOLOR, True, DataSourceUpdateMode.OnPropertyChanged))

        Me.MiningMethodTextBox.DataBindings.Clear()
        Me.MiningMethodTextBox.DataBindings.Add(New Binding(NameOf(ColorTextBox.Text), Me.Detonator, Detonator.PI_MINING_METHOD, True, DataSourceUpdateMode.OnPropertyChanged))

        Me.ManufacturerNameTextBox.DataBindings.Clear()
        Me.ManufacturerNameTextBox.DataBindings.Add(New Binding(NameOf(ColorTextBox.Text), Me.Detonator, Detonator.PI_MANUFACTURER_NAME, True, DataSourceUpdateMode.OnPropertyChanged))

        Me.txt_comments1.DataBindings.Clear()
        Me.txt_comments1.DataBindings.Add(New Binding(EnhancedRichTextbox.PI_RICH_TEXT, Me.Detonator, Detonator.PI_COMMENTS, True, DataSourceUpdateMode.OnPropertyChanged))

        Me.ColorTextBox.DataBindings.Clear()
        Me.ColorTextBox.DataBindings.Add(New Binding(NameOf(ColorTextBox.Text), Me.Detonator, Detonator.PI_DETONATORCOLOR_DESCRIPTION, True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub

    Private Sub SetUpPyrotechnicDelayTable()
        ' After the first ListChanged, Detonator.PyrotechnicDelays is replaced by a filtered list.
        ' From then on, this BindingList holds every grid row, repeats included, and the detonator
        ' holds only the kept rows.
        Me._delay_binding_list = New BindingList(Of DetonatorDelay)(Me.Detonator.PyrotechnicDelays)
        Me.PyrotechnicDelaysChartControl1.RowBindingList = Me._delay_binding_list

    End Sub

    Private Sub SetUpLegLenthTable()
        Me._leg_binding_list = New BindingList(Of DetonatorLegLength)(Me.Detonator.LegLengths)
        Me.LegLengthsChartControl1.RowBindingList = Me._leg_binding_list

    End Sub

#End Region

#Region "Pyrotechnics"
    Private Sub DeleteSelectedPyrotechnicDelayRows()
        Me.PyrotechnicDelaysChartControl1.RemoveSelectedRows()
    End Sub

    Private Sub AddNewPyrotechnicRow()
        ' AddNew appends a default DetonatorDelay and raises ItemAdded, so the handler below
        ' rebuilds the detonator's list at once.
        Me._delay_binding_list.AddNew()
    End Sub

    ''' <summary>
    ''' Editing, adding or removing rows, or a reset, rebuilds the detonator's list.
    ''' </summary>
    Private Sub _delay_binding_list_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles _delay_binding_list.ListChanged
        ' Other change types, such as ItemMoved or PropertyDescriptorChanged, leave the
        ' detonator's list untouched.
        Select Case e.ListChangedType
            Case ListChangedType.ItemChanged, ListChangedType.ItemAdded, ListChangedType.ItemDeleted, ListChangedType.Reset
                ' The list is rebuilt from scratch, keeping each row whose delay number has not
                ' appeared earlier. For rows with delay numbers 1, 2, 1, 3, rows 0, 1 and 3 are
                ' kept. Each row rescans the whole list, so the cost grows with the square of the
                ' row count.
                Me.Detonator.PyrotechnicDelays = New List(Of DetonatorDelay)
                Dim rowIndex = 0
                For Each i In Me._delay_binding_list
                    If Not IsRepeatedDelayNumber(i.DelayNumber, rowIndex) Then
                        Me.Detonator.PyrotechnicDelays.Add(i)
                    End If
                    rowIndex += 1
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when a row before index rowIndex already has delay number delayNumber, so a True result
    ''' marks a repeat and the caller keeps a row only on False. Rows from rowIndex onward are scanned but
    ''' never match. With delay numbers 1, 2, 1, the third row finds the first and is left out.
    ''' </summary>
    Private Function IsRepeatedDelayNumber(ByVal delayNumber As Double, ByVal rowIndex As Integer) As Boolean
        If Me._delay_binding_list IsNot Nothing Then
            Dim length = Me._delay_binding_list.Count - 1
            Dim i = 0
            While i <= length
                ' The delay numbers are Doubles compared with exact equality, so only identical
                ' values count as repeats.
                If Me._delay_binding_list.Item(i).DelayNumber = delayNumber AndAlso (i < rowIndex) Then
                    'Sync Detected
                    Return True
                End If
                i += 1
            End While
            Return False
        End If
        Return False
    End Function

#End Region

#Region "Leg Lengths"


    Private Sub DeleteSelectedLegLengthRow()
        Me.LegLengthsChartControl1.RemoveSelectedRows()
    End Sub

    Private Sub AddNewLegLengthsRow()
        Me._leg_binding_list.AddNew()
        ' AddNew always appends, so Last is the new row. Its ItemAdded rebuild runs before this
        ' colour is assigned.
        Me._leg_binding_list.Last.Color = Me.Detonator.DetonatorDisplayColor

    End Sub

    ''' <summary>
    ''' Unlike the delay handler, this one rebuilds on every change type. Rows with length 0 stay in
    ''' the grid but are left out of the detonator's list, as are repeats. Lengths 0, 10, 20, 10
    ''' keep only 10 and 20.
    ''' </summary>
    Private Sub _leg_binding_list_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles _leg_binding_list.ListChanged
        Me.Detonator.LegLengths = New List(Of DetonatorLegLength)
        Dim rowIndex = 0
        For Each i In Me._leg_binding_list
            If i.LegLength <> 0 AndAlso IsRepeatedLegLength(i.LegLength, rowIndex) = False Then
                Me.Detonator.LegLengths.Add(i)
            End If
            rowIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Same rule as IsRepeatedDelayNumber: True means an earlier row already holds this leg length,
    ''' so the first occurrence is the one kept.
    ''' </summary>
    Private Function IsRepeatedLegLength(ByVal legLength As Double, ByVal rowIndex As Integer) As Boolean
        If Me._leg_binding_list IsNot Nothing Then
            Dim length = Me._leg_binding_list.Count - 1
            Dim i = 0
            While i <= length
                ' Exact Double equality, as with delay numbers, so only identical lengths count as
                ' repeats.
                If Me._leg_binding_list.Item(i).LegLength = legLength AndAlso (i < rowIndex) Then
                    'Sync Detected
                    Return True
                End If
                i += 1
            End While
            Return False
        End If
        Return False
    End Function


#End Region

#Region "Copy/Paste"

    ''' <summary>
    ''' Writes label/value lines for the general fields, a header and one line per delay row, a
    ''' leg-length header with one line per row, and then the comments. Units are taken from the
    ''' grid columns, so the labels match what is displayed.
    ''' </summary>
    Public Function CopyDataToString(deliminator As Char) As String
        Dim string_builder As New Text.StringBuilder

        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Name1, Me.Detonator.Name}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Supplier, Me.Detonator.ManufacturerName}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Mining_Method, Me.Detonator.MiningMethod}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Lead_Wire_or_Shock_Tube_Color, Me.Detonator.PhysicalDetonatorColorDescription}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Scatter, Me.Detonator.DelayScatter.FormatDecimalWithUnits(dui_delay_scatter, deliminator, True, False)}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Max_Delay, Me.Detonator.ElectronicMaxDelay.FormatDecimalWithUnits(dui_max_delay, deliminator, True, False)}))

        ' Written as the inverse of IsPyrotechnic, and the Boolean is formatted as True or False.
        string_builder.AppendLine(String.Join(deliminator, New Object() {My.Resources.UI_Strings.str_Is_an_Electronic_Delay, Not Me.Detonator.IsPyrotechnic}))
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Pyrotechnic_Delays, String.Empty}))
        string_builder.AppendLine(String.Join(deliminator,
                                  New String() {My.Resources.UI_Strings.str_Delay_Number,
                                                String.Format(My.Resources.UI_Strings.str_Delay_Time,
                                                              CType(PyrotechnicDelaysChartControl1.PrimaryGrid.Columns(1), CalteNor.StromaSuperGrid.Columns.ColumnDouble).DisplayUnitString)
                                                              }))

        ' The check uses the detonator's filtered list, but the rows written come from the grid.
        ' The copy can therefore include repeated delays that the detonator dropped, and if the
        ' filtered list is empty, only a blank line is written.
        If (Me.Detonator.PyrotechnicDelays IsNot Nothing AndAlso _
            Me.Detonator.PyrotechnicDelays.Count <> 0) Then
            For Each i As DevComponents.DotNetBar.SuperGrid.GridRow In CType(Me.PyrotechnicDelaysChartControl1.PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).Rows
                ' The cells' formatted values are used, so the numbers appear as the grid shows
                ' them, not as raw Doubles.
                string_builder.AppendLine(String.Join(deliminator, New String() {i.Cells(0).FormattedValue.ToString, i.Cells(1).FormattedValue.ToString}))
            Next
        Else
            string_builder.AppendLine("")
        End If

        ' Column 0 of the leg-length grid supplies the unit for the header, the same way column 1
        ' does for delay times.
        string_builder.AppendLine(String.Join(deliminator, New String() {String.Format(My.Resources.UI_Strings.str_Leg_Lengths, CType(LegLengthsChartControl1.PrimaryGrid.Columns(0), CalteNor.StromaSuperGrid.Columns.ColumnDouble).DisplayUnitString), String.Empty}))

        If (Me.Detonator.LegLengths IsNot Nothing AndAlso _
            Me.Detonator.LegLengths.Count <> 0) Then
            For Each i As DevComponents.DotNetBar.SuperGrid.GridRow In CType(Me.LegLengthsChartControl1.PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).Rows
                ' Each line has only one value, so no delimiter appears in it.
                string_builder.AppendLine(String.Join(deliminator, New String() {i.Cells(0).FormattedValue.ToString}))
            Next
        Else
            string_builder.AppendLine("")
        End If

        ' Uses the textbox's plain Text, not the rich text that is bound to the detonator's
        ' comments.
        string_builder.AppendLine(String.Join(deliminator, New String() {My.Resources.UI_Strings.str_Comments, Me.txt_comments1.Text}))

        Return string_builder.ToString
    End Function

#End Region

    ''' <summary>
    ''' Passes its two private button-click handlers on as InsertPressed and DeletePressed, keeping
    ''' the original sender and event arguments.
    ''' </summary>
    Public Class AddDeleteCellContextMenu
        Inherits CalteNor.BasicCellContextMenu

        Private _insert_button As DevComponents.DotNetBar.ButtonItem
        Private _delete_button As DevComponents.DotNetBar.ButtonItem

        Public Event InsertPressed(sender As Object, e As EventArgs)
        Public Event DeletePressed(sender As Object, e As EventArgs)

        Private Sub InsertButton_Click(sender As Object, e As EventArgs)
            RaiseEvent InsertPressed(sender, e)
        End Sub

        Private Sub DeleteButton_Click(sender As Object, e As EventArgs)
            RaiseEvent DeletePressed(sender, e)
        End Sub

    End Class

End Class
End Namespace
