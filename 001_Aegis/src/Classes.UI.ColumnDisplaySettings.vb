' Holds display settings for decimal grid columns, namely the digit count and whether trailing
' zeros show, plus a unit-aware variant that also keeps a unit and a unit type index. Each setter
' compares against the stored value and raises a change notification under the matching constant
' name only when the value differs. Cloning builds a blank instance and fills it through Load.
' Each Load copies the inherited settings through its base first, then its own. GetUnit turns a
' grid-wide unit mode into a unit value.
Imports UUBase.Common.Core.Interfaces
Imports CalteNor

Partial Public Class DecimalColumnDisplaySettings : Inherits BasicColumnDisplaySettings

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(identifier As String, displayName As String)
        MyBase.New(identifier, displayName)
    End Sub

    Public Const PI_DIGITS As String = "Digits"
    Private _digits As Integer
    Public Property Digits As Integer
        Get
            Return _digits
        End Get
        Set(value As Integer)
            ' Skipping equal values means Load raises notifications only for settings that
            ' actually differ.
            If _digits = value Then Exit Property
            _digits = value
            OnPropertyChanged(PI_DIGITS)
        End Set
    End Property

    Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DisplayTrailingZeros"
    Private _display_trailing_zeros As Boolean
    Public Property DisplayTrailingZeros As Boolean
        Get
            Return _display_trailing_zeros
        End Get
        Set(value As Boolean)
            If _display_trailing_zeros = value Then Exit Property
            _display_trailing_zeros = value
            OnPropertyChanged(PI_DISPLAY_TRAILING_ZEROS)
        End Set
    End Property

    Public Shadows Function Clone() As DecimalColumnDisplaySettings

        ' The blank identifier and display name are expected to be overwritten by the base Load.
        Dim item As New DecimalColumnDisplaySettings("", "")
        item.Load(Me)

        Return item
    End Function
    Public Overloads Function CloneBindableObject() As IBindableObject
        Return Clone()
    End Function
    Public Overloads Sub Load(item As IBindableObject)
        Dim source As DecimalColumnDisplaySettings = TryCast(item, DecimalColumnDisplaySettings)
        ' A source of another type copies nothing, not even the inherited base settings.
        If source Is Nothing Then Exit Sub

        MyBase.Load(item)

        Digits = source.Digits
        DisplayTrailingZeros = source.DisplayTrailingZeros
    End Sub

End Class
Partial Public Class DecimalUnitColumnDisplaySettings : Inherits DecimalColumnDisplaySettings

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>A column whose values are of the unit type given by its index.</summary>
    Public Sub New(identifier As String, displayName As String, unitTypeIndex As Integer)
        MyBase.New(identifier, displayName)
        ' Only this constructor and Load write the unit type index, since the property has no
        ' setter.
        _unit_type_index = unitTypeIndex
    End Sub

    Public Const PI_UNIT As String = "Unit"
    Private _unit As Integer
    Public Property Unit As Integer
        Get
            Return _unit
        End Get
        Set(value As Integer)
            If value = _unit Then Exit Property
            _unit = value
            OnPropertyChanged(PI_UNIT)
        End Set
    End Property

    Private _unit_type_index As Integer
    Public ReadOnly Property UnitTypeIndex As Integer
        Get
            Return _unit_type_index
        End Get
    End Property

    ''' <summary>
    ''' The Project mode follows isProjectMetric, so (Project, False, 5, 7) returns 7. Imperial
    ''' returns default_imperial, and every other mode falls to default_metric.
    ''' </summary>
    Public Function GetUnit(grid_units As AwesomeGridEnumerations.GridUnits, isProjectMetric As Boolean, default_metric As Integer, default_imperial As Integer) As Integer
        Dim ret As Integer
        Select Case grid_units
            Case AwesomeGridEnumerations.GridUnits.Project
                If isProjectMetric Then
                    ret = default_metric
                    Exit Select
                End If
                ret = default_imperial
            Case AwesomeGridEnumerations.GridUnits.Imperial
                ret = default_imperial
            Case Else
                ret = default_metric
        End Select
        ' ColumnSpecific first takes default_metric in the Case Else, then this check replaces it
        ' with the column's own Unit.
        If grid_units = AwesomeGridEnumerations.GridUnits.ColumnSpecific Then
            Return Unit
        End If
        Return ret
    End Function

    Public Shadows Function Clone() As DecimalUnitColumnDisplaySettings
        ' Starts with no unit type (index 0). Load then copies the unit type index from this instance.
        Dim item As New DecimalUnitColumnDisplaySettings("", "", 0)
        item.Load(Me)
        Return item
    End Function
    Public Overloads Function CloneBindableObject() As IBindableObject
        Return Clone()
    End Function
    Public Overloads Sub Load(item As IBindableObject)
        Dim source As DecimalUnitColumnDisplaySettings = TryCast(item, DecimalUnitColumnDisplaySettings)
        If source Is Nothing Then
            Return
        End If
        ' This runs DecimalColumnDisplaySettings.Load, so digits, trailing zeros and the base
        ' settings are copied before the unit fields.
        MyBase.Load(item)
        Unit = source.Unit
        ' The index goes straight to the field, so no change notification is raised for it.
        _unit_type_index = source.UnitTypeIndex
    End Sub

End Class
