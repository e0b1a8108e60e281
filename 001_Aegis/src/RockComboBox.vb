Imports System.ComponentModel
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Core

''' <summary>
''' Drop-down of the repository's rocks (the calculators' rock input), beside ExplosiveComboBox: an
''' empty choice at the top, then the rocks by name, each row shown in the project's units or the
''' other system as DisplayBaseUnits says.
''' </summary>
Public Class RockComboBox
    Inherits CalteNor.ComboBoxWithRequiredInput
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>The placeholder chosen to "un-select" a rock.</summary>
    Private emptySelect As New RockListItemObject(String.Empty)

    Private rockList As BindingList(Of RockListItemObject)

    Private _displayBaseUnits As Boolean

    Public Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>Whether the rows show their values in the project's base unit system.</summary>
    Public Property DisplayBaseUnits() As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            If value = _displayBaseUnits Then Return
            _displayBaseUnits = value
            If rockList Is Nothing Then Return
            For Each item As RockListItemObject In rockList
                item.DisplayBaseUnits = value
            Next
        End Set
    End Property

    ''' <summary>The rock chosen; Nothing for the empty choice or no choice.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRock As Rock
        Get
            Dim li = TryCast(SelectedItem, RockListItemObject)
            Return If(li Is Nothing, Nothing, li.Rock)
        End Get
        Set(value As Rock)
            ' Nothing leaves the selection as it is; a rock not in the list is added to it.
            If value Is Nothing OrElse rockList Is Nothing Then Return
            For Each item As RockListItemObject In rockList
                If item.Rock IsNot Nothing AndAlso item.Rock.Equals(value) Then
                    SelectedItem = item
                    Return
                End If
            Next
            Dim added As New RockListItemObject(value) With {.DisplayBaseUnits = _displayBaseUnits}
            rockList.Add(added)
            SelectedItem = added
        End Set
    End Property

    ''' <summary>The rocks listed (a new list each call; empty before Initialize).</summary>
    Public ReadOnly Property Rocks As List(Of Rock)
        Get
            If rockList Is Nothing Then Return New List(Of Rock)
            Return rockList.Where(Function(r) r.Rock IsNot Nothing).Select(Function(r) r.Rock).ToList()
        End Get
    End Property

    Public ReadOnly Property isEmptyRockSelected As Boolean
        Get
            Return SelectedItem Is emptySelect
        End Get
    End Property

    ''' <summary>Fills the list: the empty choice, then the rocks given (empty rocks left out) by name.</summary>
    Public Sub Initialize(rocks As IEnumerable(Of Rock), displayBaseUnits As Boolean)
        _displayBaseUnits = displayBaseUnits

        DropDownColumns = New List(Of String)({RockListItemObject.PI_NAME, RockListItemObject.PI_ID, RockListItemObject.PI_DENSITY, RockListItemObject.PI_PWAVE, RockListItemObject.PI_SWAVE}).ConvertToCsvList()
        DropDownColumnsHeaders = String.Join(Environment.NewLine,
                                             My.Resources.UI_Strings.str_Name1,
                                             My.Resources.UI_Strings.str_ID1,
                                             My.Resources.UI_Strings.str_Density,
                                             My.Resources.UI_Strings.str_Wave_Velocity,
                                             My.Resources.UI_Strings.str_Wave_Velocity1)
        EnablePopupResize = True
        DropDownWidth = 480
        DropDownHeight = 250

        rockList = New BindingList(Of RockListItemObject)
        emptySelect.DisplayBaseUnits = displayBaseUnits
        rockList.Add(emptySelect)
        If rocks IsNot Nothing Then
            For Each r As Rock In From x As Rock In rocks Order By x.Name
                If Not r.isEmptyRock Then rockList.Add(New RockListItemObject(r) With {.DisplayBaseUnits = displayBaseUnits})
            Next
        End If
        DataSource = rockList
    End Sub

    Public Sub SelectEmptyRock()
        SelectedItem = emptySelect
    End Sub

    Public Sub ClearSelection()
        SelectedItem = Nothing
    End Sub

End Class
