' A combo box that lists primers as multi-column rows wrapped in PrimerListItemObject, with a
' leading empty item, and exposes the chosen primer as SelectedPrimer. Initialize must run first:
' it builds the BindingList that the SelectedPrimer setter appends to, and binds it as DataSource.
' Setting InitialPrimer selects that primer. UpdateBackColor compares the selection with
' InitialPrimer to set isValueChanged, which raises PropertyChanged, and to choose the background
' color.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.Utilities.Strings

Public Class PrimerComboBox
    Inherits ComboBoxWithRequiredInput
    Implements INotifyPropertyChanged


#Region "Properties"

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' A single placeholder item with no primer. isEmptyPrimerSelected compares by reference, so
    ''' this same instance has to stay in the list.
    ''' </summary>
    Private EmptyPrimer As New PrimerListItemObject(Nothing)

    Private primerList As BindingList(Of PrimerListItemObject)

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedPrimer As UUBase.Common.Core.Primer
        Get
            Dim primerListItemObject As PrimerListItemObject = TryCast(SelectedItem, PrimerListItemObject)
            Return If(primerListItemObject Is Nothing, Nothing, primerListItemObject.Primer)
        End Get
        Set(value As UUBase.Common.Core.Primer)
            ' A TypeOf test is False for Nothing, so assigning Nothing leaves the selection
            ' unchanged. Use ClearSelection or SelectEmptyPrimer instead.
            If TypeOf value Is UUBase.Common.Core.Primer Then

                For Each primerObject As PrimerListItemObject In Items

                    Dim currentPrimer As UUBase.Common.Core.Primer = primerObject.Primer
                    ' Matching uses Primer.Equals, so a different instance equal to a listed
                    ' primer selects the existing row instead of adding a duplicate. The empty
                    ' item is skipped because its Primer is Nothing.
                    If Not currentPrimer Is Nothing AndAlso currentPrimer.Equals(value) Then

                        SelectedItem = primerObject

                        Return
                    End If
                Next

                ' A primer that is not in the list is appended only when both Name and ID are
                ' non-empty. Otherwise the setter returns without changing the selection.
                If Not String.IsNullOrEmpty(value.Name) AndAlso Not String.IsNullOrEmpty(value.ID) Then

                    Dim newPrimerListItemObject = New PrimerListItemObject(value) With {
                        .DisplayBaseUnits = _displayBaseUnits
                    }
                    primerList.Add(newPrimerListItemObject)

                    Update()

                    SelectedItem = newPrimerListItemObject

                End If
            End If
        End Set
    End Property

    Protected _initialPrimer As UUBase.Common.Core.Primer
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property InitialPrimer As UUBase.Common.Core.Primer
        Get
            Return _initialPrimer
        End Get
        Set(ByVal value As UUBase.Common.Core.Primer)
            ' This is a reference comparison, so assigning the same instance again does not
            ' reselect it.
            If value Is _initialPrimer Then Return
            _initialPrimer = value

            ' Because this goes through SelectedPrimer, an initial primer missing from the list is
            ' added to it, provided it has a Name and an ID.
            SelectedPrimer = _initialPrimer
        End Set
    End Property

    Public Const PI_INITIAL_EXPLOSIVE = "InitialPrimer"

    <ComponentModel.DefaultValue(False)>
    Public Property InitialValueHighlight As Boolean
        Get
            Return _initialPrimerHighlight
        End Get
        Set(value As Boolean)
            If value = _initialPrimerHighlight Then Return
            _initialPrimerHighlight = value
            UpdateBackColor()
        End Set
    End Property
    Private _initialPrimerHighlight As Boolean

    ''' <summary>
    ''' The list of primers used in this combobox. See Initialize()
    ''' </summary>
    Public ReadOnly Property Primers As List(Of UUBase.Common.Core.Primer)
        Get
            ' The result includes Nothing for the empty item. Before Initialize it is an empty
            ' list.
            Return If(primerList Is Nothing, New List(Of UUBase.Common.Core.Primer)(), primerList.Select(Function(p) p.Primer).ToList())
        End Get
    End Property

    ''' <summary>
    ''' Whether the empty item is selected
    ''' </summary>
    Public ReadOnly Property isEmptyPrimerSelected As Boolean
        Get
            Return SelectedItem Is EmptyPrimer
        End Get
    End Property

    Public Const PI_IS_VALUE_CHANGED = "isValueChanged"

    Public Property isValueChanged As Boolean
        Get
            Return _isValueChanged
        End Get
        Private Set(value As Boolean)
            ' PropertyChanged is raised only on an actual change. Only UpdateBackColor sets this
            ' value.
            If value = _isValueChanged Then Return
            _isValueChanged = value
            OnPropertyChanged(PI_IS_VALUE_CHANGED)
        End Set
    End Property
    Private _isValueChanged As Boolean

    Private _displayBaseUnits As Boolean

    ''' <summary>
    ''' The text of the empty item
    ''' </summary>
    Public Property EmptyItemText As String
        Get
            Return EmptyPrimerText
        End Get
        Set(value As String)
            EmptyPrimerText = value
            ' The text is also pushed to the placeholder item so its row shows it.
            EmptyPrimer.EmptyPrimerName = value
        End Set
    End Property
    Private EmptyPrimerText As Object

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fill in the list of available primers
    ''' </summary>
    ''' <param name="primers">The primers available to choose from</param>
    Public Sub Initialize(primers As IEnumerable(Of UUBase.Common.Core.Primer), displayBaseUnits As Boolean)
        _displayBaseUnits = displayBaseUnits

        ' The column keys and the header texts below must be in the same order, since each header
        ' pairs with the key at the same position.
        Dim columns As New List(Of String)({"ID", "Name", "Weight", "Manufacturer"})

        DropDownColumns = columns.ConvertToCsvList()

        DropDownColumnsHeaders = String.Join(Environment.NewLine, {My.Resources.Strings.str_ID1, My.Resources.Strings.str_Name, My.Resources.Strings.str_Weight1, My.Resources.Strings.str_Manufacturer})

        EnablePopupResize = True
        DropDownWidth = 480
        DropDownHeight = 250

        AddHandler DataColumnCreated, Sub(sender As Object, e As DataColumnEventArgs)
                                          e.ColumnHeader.Width.AutoSize = True
                                          e.ColumnHeader.Width.AutoSizeMinHeader = True
                                          e.ColumnHeader.SortingEnabled = True
                                      End Sub

        primerList = New BindingList(Of PrimerListItemObject)()

        primerList.Add(EmptyPrimer)

        ' Primers are added sorted by Name. Any primer equal to a default-constructed Primer is
        ' skipped, so blank entries never appear beside the empty item.
        If Not primers Is Nothing AndAlso primers.Count() > 0 Then

            For Each primer In primers.OrderBy(Function(x) x.Name)
                If Not Object.Equals(New UUBase.Common.Core.Primer(), primer) Then

                    Dim newPrimerItemObject = New PrimerListItemObject(primer) With {
                        .DisplayBaseUnits = displayBaseUnits
                    }

                    primerList.Add(newPrimerItemObject)
                End If
            Next
        End If

        ' Binding happens after the list is filled, so the control starts with the complete set.
        DataSource = primerList
    End Sub

    ''' <summary>
    ''' Selects the empty primer
    ''' </summary>
    Public Sub SelectEmptyPrimer()

        SelectedItem = EmptyPrimer

    End Sub

    ''' <summary>
    ''' Clears the selection
    ''' </summary>
    Public Sub ClearSelection()

        SelectedItem = Nothing

    End Sub

    ''' <summary>
    ''' Updates the background color
    ''' </summary>
    Protected Overrides Sub UpdateBackColor()

        ' The disabled color takes precedence, and isValueChanged is not recomputed while the
        ' control is disabled.
        If Not Enabled Then
            BackColor = GetDisabledColor()
            Return
        End If

        If InitialValueHighlight Then
            ' Object.Equals tolerates Nothing on either side. For example, with the empty item
            ' selected and no initial primer, both values are Nothing, so the result is False.
            isValueChanged = Not Object.Equals(Me.SelectedPrimer, Me.InitialPrimer)
        End If

        ' AndAlso binds tighter than OrElse. The color is pale yellow when required input is shown
        ' and either the empty item is selected or highlighting is on and the value still equals
        ' the initial one. For example, with both flags on and the initial primer still selected,
        ' the color is yellow; choosing another primer turns it white.
        BackColor = If(ShowRequriedInput AndAlso isEmptyPrimerSelected OrElse (ShowRequriedInput AndAlso Not isValueChanged AndAlso InitialValueHighlight), Color.FromArgb(255, 251, 237), Color.White)

    End Sub

#End Region

End Class
