Imports DevComponents.DotNetBar.Controls
Imports calmeZo.Utilities.Strings
Imports System.ComponentModel
Imports UUBase.Common.Core

''' <summary>
''' A combobox for selecting a detonator
''' </summary>
Public Class DetonatorComboBox
    Implements INotifyPropertyChanged

#Region "Extended property changed event"
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region
#Region "Private fields"
    ''' <summary>
    ''' The fixed object used for representing null
    ''' </summary>
    Dim _emptyDetonator As New DetonatorListItemObject(Nothing)

    ''' <summary>
    ''' The BindingList items in LoadDetonatorList
    ''' </summary>
    Dim _detonatorlistItems As BindingList(Of DetonatorListItemObject)

    ''' <summary>
    ''' String input for base units; default false
    ''' </summary>
    Dim _displayBaseUnits As Boolean 'default value false

    ''' <summary>
    ''' Set in the 'Set' of property "InitialDetonator"
    ''' Therefore, Getter returns the value at the start option of the combo box
    ''' </summary>
    Protected _initialDetonator As Detonator
#End Region
#Region "Properties"
    Public Const PI_INITIAL_EXPLOSIVE As String = "InitialDetonator"
    ''' <summary>
    ''' Gets or sets the selected detonator (or null if none is selected)
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedDetonator As Detonator
        Get
            Dim li As DetonatorListItemObject = TryCast(SelectedItem, DetonatorListItemObject)
            Return If(li IsNot Nothing, li.Detonator, Nothing)
        End Get
        Set(value As Detonator)
            ' Nothing is ignored and the current selection stays; use ClearSelection or
            ' SelectEmptyDetonator to clear it.
            If value Is Nothing Then
                Return
            End If

            For Each item In MyBase.Items
                Dim detonatorlistItem As DetonatorListItemObject = DirectCast(item, DetonatorListItemObject)
                Dim itemDetonator As Detonator = detonatorlistItem.Detonator
                If itemDetonator Is Nothing Then
                    ' Items without a detonator are skipped so Equals is never called on Nothing.
                    Continue For ' Täte nur für Leerzeile zu!
                End If
                ' Matching uses Equals, so an equal detonator from another source selects the
                ' existing item instead of adding a second one.
                If itemDetonator.Equals(value) Then
                    SelectedItem = detonatorlistItem
                    Return
                End If
            Next

            ' Make sure that comboBox contains the Detonator
            If Not String.IsNullOrEmpty(value.Name) AndAlso Not String.IsNullOrEmpty(value.ID) Then
                ' Only detonators with both a name and an ID are added; otherwise the selection is
                ' left unchanged.
                Dim newItem As New DetonatorListItemObject(value) With {.DisplayBaseUnits = _displayBaseUnits}
                ' Initialize must have run first, because the list is created there.
                _detonatorlistItems.Add(newItem)
                Update()
                SelectedItem = newItem
                Return
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set the initial detonator to be used for null selection
    ''' Also sets the SelectedDetonator property
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property InitialDetonator As Detonator
        Get
            Return _initialDetonator
        End Get
        Set(value As Detonator)
            ' This is a reference comparison, so an equal but distinct instance is still stored
            ' and selected again.
            If value Is _initialDetonator Then
                Return
            End If
            _initialDetonator = value
            ' When the initial detonator is set to Nothing, this assignment does nothing, because
            ' the setter ignores Nothing.
            SelectedDetonator = _initialDetonator
        End Set
    End Property

    Dim _initialvalueHighlight As Boolean

    ''' <summary>
    ''' Shows that the value entered has not been initialized yet
    ''' </summary>
    <DefaultValue(False)>
    Public Property InitialValueHighlight As Boolean
        Get
            Return _initialvalueHighlight
        End Get
        Set(value As Boolean)
            If value = _initialvalueHighlight Then
                Return
            End If
            _initialvalueHighlight = value
            ' Highlighting also controls whether isValueChanged is recalculated, so the colour is
            ' refreshed here.
            UpdateBackColor()
        End Set
    End Property

    ''' <summary>
    ''' Lists all detonators in the other
    ''' </summary>
    Public ReadOnly Property Detonators As List(Of Detonator)
        Get
            ' Before Initialize, an empty list is returned rather than Nothing.
            If _detonatorlistItems Is Nothing Then
                Return New List(Of Detonator)
            End If
            Return _detonatorlistItems.Select(Function(e) e.Detonator).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Checks wether the Empty Detonator item is selected
    ''' </summary>
    Public ReadOnly Property isEmptyDetonatorSelected() As Boolean
        Get
            Return SelectedItem Is _emptyDetonator
        End Get
    End Property

    Dim _isValueChanged As Boolean

    Public Const PI_IS_VALUE_CHANGED As String = "isValueChanged"

    ''' <summary>
    ''' Checks wether the Detonator Type has changed
    ''' </summary>
    Public Property isValueChanged() As Boolean
        Get
            Return _isValueChanged
        End Get
        Private Set(value As Boolean)
            If value = _isValueChanged Then
                Return
            End If
            _isValueChanged = value
            OnPropertyChanged(PI_IS_VALUE_CHANGED)
        End Set
    End Property

    ''' <summary>
    ''' Setting the text displayed for null / empty explosive type
    ''' </summary>
    Dim _emptyItemText As Object

    Public Property EmptyItemText As String
        Get
            Return CStr(_emptyItemText)
        End Get
        Set(value As String)
            _emptyItemText = value
            _emptyDetonator.EmptyDetonatorName = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Initializes the combobox with explosives and comes into operation with the addition of detonators.
    ''' </summary>
    ''' <param name="detonators">Detonators to initialize with; if null - no explosives are initialized in the drop-down list other than the implied empty explosive</param>
    Public Sub Initialize(detonators As IEnumerable(Of Detonator), displayBaseUnits As Boolean)
#If Trace Then
        System.Diagnostics.Trace.WriteLine("DEBUG: DetonatorComboBox.Initialize: detonators=" & If(detonators IsNot Nothing, detonators.Count.ToString(), "NULL"))
#End If
        ' Set the following may have been modified at design time and need to be set:
        ShrinkLabelWidth = True
        ShowRequriedInput = True

        _displayBaseUnits = displayBaseUnits
        'create column list
        Dim columns As New List(Of String) From {DetonatorListItemObject.PI_NAME, DetonatorListItemObject.PI_TYPE, DetonatorListItemObject.PI_MANUFACTURER, DetonatorListItemObject.PI_ID}
        DropDownColumns = columns.ConvertToCsvList()

        ' Headers are separated by new lines and assigned to the columns by position.
        DropDownColumnsHeaders = String.Join(Environment.NewLine, {My.Resources.Strings.str_Name, My.Resources.Strings.str_Type, My.Resources.Strings.str_Manufacturer, My.Resources.Strings.str_ID1})
        EnablePopupResize = True
        DropDownWidth = 480
        DropDownHeight = 250

        AddHandler DataColumnCreated, Sub(sender As Object, e As DataColumnEventArgs)
                                          e.ColumnHeader.Width.AutoSize = True
                                          e.ColumnHeader.Width.AutoSizeMinHeader = True
                                          e.ColumnHeader.SortingEnabled = True
                                      End Sub

        'Prepare item binding list
        _detonatorlistItems = New BindingList(Of DetonatorListItemObject)()
        ' The empty entry is added before sorting, so it always stays at the top.
        _detonatorlistItems.Add(_emptyDetonator)

        ' Count and OrderBy each enumerate the sequence, so pass a collection that can be read
        ' more than once.
        If detonators IsNot Nothing AndAlso detonators.Count > 0 Then
            For Each itemValue In detonators.OrderBy(Function(x) x.Name)
                ' Detonators equal to a default-constructed one are left out of the list.
                If Not Equals(New Detonator(), itemValue) Then
                    _detonatorlistItems.Add(New DetonatorListItemObject(itemValue) With {.DisplayBaseUnits = displayBaseUnits})
                End If
            Next
        End If

        DataSource = _detonatorlistItems

    End Sub

    ''' <summary>
    ''' Selects the empty detonator
    ''' </summary>
    Public Sub SelectEmptyDetonator()
        SelectedItem = _emptyDetonator
    End Sub

    ''' <summary>
    ''' Sets the selected item to null (Leads to an empty selection area)
    ''' </summary>
    Public Sub ClearSelection()
        ' Unlike SelectEmptyDetonator, this leaves no item selected, so SelectedDetonator returns
        ' Nothing.
        SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Updates User Control color
    ''' </summary>
    Protected Overrides Sub UpdateBackColor()
        'DisabledMode
        If Not Enabled Then
            ' While the control is disabled, isValueChanged is not recalculated.
            BackColor = GetDisabledColor()
            Return
        End If

        'Checking if Value in DetonatorComboBox has changed
        If InitialValueHighlight Then
            ' Object.Equals also handles Nothing, so an empty selection with no initial detonator
            ' counts as unchanged.
            Me.isValueChanged = Not Object.Equals(Me.SelectedDetonator, Me.InitialDetonator)
        End If

        'ScreenMode
        If ShowRequriedInput AndAlso isEmptyDetonatorSelected OrElse ShowRequriedInput AndAlso Not isValueChanged AndAlso InitialValueHighlight Then
            BackColor = Color.FromArgb(255, 251, 237)
        Else
            BackColor = Color.White
        End If
    End Sub
End Class
