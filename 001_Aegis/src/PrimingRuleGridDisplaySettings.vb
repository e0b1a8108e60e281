' Holds the display options for a priming-rule grid (sort state, units, digit count, trailing
' zeros and sorting column) and notifies listeners when any of them changes. Each setter compares
' against the stored value and raises PropertyChanged only on a real change. The name it passes is
' the one the matching PI_ constant holds, so handlers can compare against those constants. Clone
' makes a copy with its own sort dictionary, and Equals compares all five settings by value, so a
' clone equals its source until either one is modified.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities
Imports CalteNor.AwesomeGridEnumerations

''' <summary>
''' Class contem todas as definições de que resultados de um EM serão exibidos em uma UUGridPrimingRULES.
''' Estas definições serão modificadas pela opção exclusivamente na grid.
''' </summary>
Public Class PrimingRuleGridDisplaySettings
    Implements INotifyPropertyChanged


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so callers can raise the event for any name themselves; str is passed unchanged as
    ''' the PropertyName.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Property ColumnSortDictionary As Dictionary(Of String, SortDirection)
        Get
            Return _columnSortDictionary
        End Get
        Set(value As Dictionary(Of String, SortDirection))
            ' Compared by reference: assigning a different dictionary raises the event, but adding
            ' or removing entries in the current one raises nothing.
            If Not value Is _columnSortDictionary Then
                _columnSortDictionary = value
                OnPropertyChanged(NameOf(ColumnSortDictionary))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the string ColumnSortDictionary, the same name sent with PropertyChanged for this
    ''' property.
    ''' </summary>
    Public Const PI_COLUMN_SORT_DICTIONARY As String = NameOf(PrimingRuleGridDisplaySettings.ColumnSortDictionary)
    ''' <summary>
    ''' Starts as an empty dictionary, so the property is not Nothing unless a caller assigns
    ''' Nothing.
    ''' </summary>
    Private _columnSortDictionary As New Dictionary(Of String, SortDirection)

    ''' <summary>
    ''' Unit usado para exibição dos resultados.
    ''' </summary>
    ''' <returns></returns>
    Public Property Units As GridUnits
        Get
            Return _units
        End Get
        Set(value As GridUnits)
            If Not value = _units Then
                _units = value
                OnPropertyChanged(NameOf(Units))
            End If
        End Set
    End Property

    Public Const PI_UNITS As String = NameOf(PrimingRuleGridDisplaySettings.Units)
    Private _units As GridUnits

    Public Property DisplayedDigits As Integer
        Get
            Return _displayedDigits
        End Get
        Set(value As Integer)
            ' Values outside 0 to 15 are ignored without error: setting 16 or -1 keeps the old
            ' value and raises no event, as does setting the current value.
            If value >= 0 AndAlso value <= 15 AndAlso Not value = _displayedDigits Then
                _displayedDigits = value
                OnPropertyChanged(NameOf(DisplayedDigits))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Despite its name, this constant holds the string DisplayedDigits.
    ''' </summary>
    Public Const PI_DECIMAL_DIGITS As String = NameOf(PrimingRuleGridDisplaySettings.DisplayedDigits)
    Private _displayedDigits As Integer

    Public Property ShowTrailingZeros As Boolean
        Get
            Return _showTrailingZeros
        End Get
        Set(value As Boolean)
            If Not value = _showTrailingZeros Then
                _showTrailingZeros = value
                OnPropertyChanged(NameOf(ShowTrailingZeros))
            End If
        End Set
    End Property

    Public Const PI_SHOW_TRAILING_ZEROS As String = NameOf(ShowTrailingZeros)
    Private _showTrailingZeros As Boolean

    Public Property SortingColumn As String
        Get
            Return _sortingColumn
        End Get
        Set(value As String)
            ' String.Equals treats two Nothing values as equal, so setting Nothing when the field
            ' is already Nothing raises no event, while switching between Nothing and an empty
            ' string does raise one.
            If Not String.Equals(_sortingColumn, value) Then
                _sortingColumn = value
                OnPropertyChanged(NameOf(SortingColumn))
            End If
        End Set
    End Property

    Public Const PI_SORTING_COLUMN As String = NameOf(SortingColumn)
    Private _sortingColumn As String

    ''' <summary>
    ''' Clona este objeto.
    ''' </summary>
    ''' <returns></returns>
    Public Function Clone() As PrimingRuleGridDisplaySettings
        ' The dictionary is copied into a new instance, so later sort changes on either object
        ' leave the other unchanged. Each value goes through its setter, which can raise events
        ' only on the new object, which has no handlers attached yet.
        Return New PrimingRuleGridDisplaySettings With {
            .ColumnSortDictionary = New Dictionary(Of String, SortDirection)(ColumnSortDictionary),
            .DisplayedDigits = DisplayedDigits,
            .ShowTrailingZeros = ShowTrailingZeros,
            .Units = Units,
            .SortingColumn = SortingColumn
        }
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        ' Exact type match: an instance of a derived type never equals a base instance, even when
        ' all values are identical.
        If (obj Is Nothing) OrElse (Not Me.GetType() Is obj.GetType()) Then
            Return False
        End If

        Dim other = DirectCast(obj, PrimingRuleGridDisplaySettings)
        If Not DisplayedDigits.Equals(other.DisplayedDigits) Then Return False
        If Not ShowTrailingZeros.Equals(other.ShowTrailingZeros) Then Return False
        If Not Units.Equals(other.Units) Then Return False
        If Not String.Equals(Me.SortingColumn, other.SortingColumn) Then Return False

        ' Equal counts, plus every key of this dictionary being present in the other with the same
        ' direction, means both hold the same entries; a shared key with a different direction
        ' fails in the loop below.
        If ColumnSortDictionary.Count <> other.ColumnSortDictionary.Count Then Return False

        For Each entry In ColumnSortDictionary
            If Not other.ColumnSortDictionary.ContainsKey(entry.Key) OrElse
                Not other.ColumnSortDictionary(entry.Key).Equals(entry.Value) Then Return False
        Next

        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function

End Class
