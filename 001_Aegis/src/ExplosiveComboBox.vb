Imports System.ComponentModel
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Core

Partial Public Class ExplosiveComboBox
    Inherits CalteNor.ComboBoxWithRequiredInput
    Implements INotifyPropertyChanged

#Region "Private Fields"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Used as a placeholder for when the user would like to "un-select" a selected explosive
    ''' </summary>
    Private emptySelect As ExplosiveListItemObject

    Private explosiveList As BindingList(Of ExplosiveListItemObject)

    ''' <summary>
    ''' Controls if the combobox should display values using the mass units shown in the base unit system of the currently
    ''' active project.
    ''' </summary>
    Private _displayBaseUnits As Boolean

    Protected _initialExplosive As Explosive
#End Region

#Region "Public Properties"

    Public Const PI_INITIAL_EXPLOSIVE As String = "InitialExplosive"

    Private _initialValueHightlight As Boolean

    Private _isValueChanged As Boolean
    Public Const PI_IS_VALUE_CHANGED As String = "isValueChanged"

#Region "Dependency Property"

    ''' <summary>
    ''' Controls if the combobox should display values using the mass units shown in the base unit system of the currently
    ''' active project.
    ''' </summary>
    Public Property DisplayBaseUnits() As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            If value = _displayBaseUnits Then Return
            _displayBaseUnits = value
            UpdateValuesUnits()
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedExplosive As Explosive
        Get
            Dim li = TryCast(SelectedItem, ExplosiveListItemObject)
            If li Is Nothing Then
                Return Nothing
            Else
                Return li.Explosive
            End If
        End Get
        Set(value As Explosive)
            ' Setting Nothing leaves the selection as it is. Use SelectEmptyExplosive or
            ' ClearSelection to unselect.
            If value Is Nothing Then Return

            ' Check if explosive is already in the list
            ' If it is then set the index to that item
            For Each oi As ExplosiveListItemObject In Items
                Dim explosive = oi.Explosive
                If explosive IsNot Nothing AndAlso explosive.Equals(value) Then
                    SelectedItem = oi
                    Return
                End If
            Next

            ' An explosive that is not already listed and has no Name or ID is not added, so the
            ' selection stays unchanged.
            If String.IsNullOrEmpty(value.Name) OrElse String.IsNullOrEmpty(value.ID) Then Return

            ' Add it into our list if it's not there already.
            Dim suli As New ExplosiveListItemObject(value) With {
                    .DisplayBaseUnits = _displayBaseUnits
                }

            ' Requires Initialize to have run first, since explosiveList is only created there.
            explosiveList.Add(suli)
            Update()
            SelectedItem = suli
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property InitialExplosive As Explosive
        Get
            Return _initialExplosive
        End Get
        Set(value As Explosive)
            ' This compares references, so assigning the same instance again does not reselect it.
            If value Is _initialExplosive Then Return
            _initialExplosive = value
            ' Also selects the initial explosive. If it is Nothing, the current selection is kept.
            SelectedExplosive = _initialExplosive
        End Set
    End Property


    <DefaultValue(False)>
    Public Property InitialValueHighlight As Boolean
        Get
            Return _initialValueHightlight
        End Get
        Set(value As Boolean)
            If value = _initialValueHightlight Then Return
            _initialValueHightlight = value
            UpdateBackColor()
        End Set
    End Property

#End Region

    Public ReadOnly Property Explosives As List(Of Explosive)
        Get
            ' Returns a new list on every call, so changing it does not change the drop-down.
            ' Before Initialize it is empty.
            Return If(explosiveList Is Nothing, New List(Of Explosive), explosiveList.Select(Function(e) e.Explosive).ToList())
        End Get
    End Property

    Public ReadOnly Property isEmptyExplosiveSelected As Boolean
        Get
            ' Compares references with the placeholder entry.
            Return SelectedItem Is emptySelect
        End Get
    End Property

    Public Property isValueChanged As Boolean
        Get
            Return _isValueChanged
        End Get
        Private Set(value As Boolean)
            If value = _isValueChanged Then Return
            _isValueChanged = value
            OnPropertyChanged("isValueChanged")
        End Set
    End Property

#End Region

#Region "Event Handlers"

    Public Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#Region "Constructors"

    ''' <summary>The picker with only its empty row until Initialize fills it.</summary>
    Public Sub New()
        InitializeComponent()
        emptySelect = New ExplosiveListItemObject(String.Empty)
        explosiveList = New BindingList(Of ExplosiveListItemObject)
    End Sub

#End Region

#Region "Private Methods"

    Public Sub Initialize(explosives As IEnumerable(Of Explosive), displayBaseUnits As Boolean)

        ' Sets the field, not DisplayBaseUnits, because that setter loops over explosiveList,
        ' which is only created further down in this method.
        _displayBaseUnits = displayBaseUnits

        ' NameOf keeps the column names in step if the Explosive properties are renamed.
        Dim display = New List(Of String)({NameOf(Explosive.Name), NameOf(Explosive.ID), NameOf(Explosive.Density), NameOf(Explosive.Manufacturer)})

        DropDownColumns = display.ConvertToCsvList()

        DropDownColumnsHeaders =
                    String.Join(Environment.NewLine,
                      My.Resources.UI_Strings.str_Name1,
                      My.Resources.UI_Strings.str_ID1,
                      My.Resources.UI_Strings.str_Density,
                      My.Resources.UI_Strings.str_Manufacturer)

        EnablePopupResize = True

        DropDownWidth = 480
        DropDownHeight = 250
        ' Manage the auto sizing of the dropdown columns using the smallest width for the smallest item.
        AddHandler Me.DataColumnCreated, Sub(sender As Object, e As DevComponents.DotNetBar.Controls.DataColumnEventArgs)
                                              e.ColumnHeader.Width.AutoSize = True
                                              e.ColumnHeader.Width.AutoSizeMinHeader = True
                                              e.ColumnHeader.SortingEnabled = True
                                          End Sub

        ' Data for the dropdown ... start with adding an 'empty' value at the top...
        explosiveList = New BindingList(Of ExplosiveListItemObject)
        ' The empty choice goes in before the sorted items so it always stays at the top.
        explosiveList.Add(emptySelect)

        ' Now add in the items sorted by name ...
        If Not explosives Is Nothing AndAlso explosives.Count > 0 Then
            For Each exp As Explosive In From x As UUBase.Common.Core.Explosive In explosives Order By x.Name
                ' Empty explosives are left out of the list.
                If Not exp.isEmpty Then explosiveList.Add(New ExplosiveListItemObject(exp) With {.DisplayBaseUnits = displayBaseUnits})
            Next
        End If

        ' Everything is ready to go - hook up the data source for the combobox.
        DataSource = explosiveList


    End Sub


    ''' <summary>
    ''' Sets the display with respect to the units used based on the mode of the application.
    ''' </summary>
    Private Sub UpdateValuesUnits()
        ' This should be way faster than recreating the bindinglist again since this should just be
        ' a data binding and a loop over the items in the list.
        For Each exp As ExplosiveListItemObject In explosiveList
            If exp Is Nothing Then Continue For
            exp.DisplayBaseUnits = DisplayBaseUnits
        Next
    End Sub


    Public Sub SelectEmptyExplosive()
        SelectedItem = emptySelect
    End Sub

    Public Sub ClearSelection()
        SelectedItem = Nothing
    End Sub

    Protected Overrides Sub UpdateBackColor()

        ' When highlighting is off, isValueChanged is not recomputed and keeps its last value.
        If InitialValueHighlight Then
            ' Object.Equals treats two Nothing values as equal, so no selection with no initial
            ' explosive counts as unchanged.
            isValueChanged = Not Object.Equals(SelectedExplosive, InitialExplosive)
        End If

        ' Highlighted when required input is shown and either the empty choice is selected or
        ' initial-value highlighting is on and the value is unchanged.
        BackColor = If((ShowRequriedInput AndAlso isEmptyExplosiveSelected) OrElse (ShowRequriedInput AndAlso isValueChanged = False AndAlso InitialValueHighlight), Color.FromArgb(255, 251, 237), Color.White)
    End Sub

#End Region

End Class
