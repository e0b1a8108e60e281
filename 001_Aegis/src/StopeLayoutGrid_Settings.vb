' Holds the display settings for a stope layout grid: decimal digits, trailing zeros, unit system,
' four per-column unit codes and four column-visibility flags. Every setter raises PropertyChanged
' only when the value actually changes, so bound views refresh without redundant events. Changing
' Units also announces the four read-only isUnits flags that derive from it. Load copies every
' value from another instance through these setters, and Clone builds a fresh instance and fills
' it with Load, giving an independent copy because every stored value is an Integer, Boolean or
' GridUnits.
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.AwesomeGridEnumerations
Imports UUBase.Common.Core.Interfaces
Public Class StopeLayoutGrid_Settings
    Implements IBindableObject

    ''' <summary>
    ''' Backing field for the digit count; the setter performs no range check, so zero or negative
    ''' values are stored as given.
    ''' </summary>
    Protected _numDecimalDigits As Integer
    ''' <summary>
    ''' NameOf yields the literal property name, so this constant equals "NumDecimalDigits" and can
    ''' be compared with PropertyChangedEventArgs.PropertyName by subscribers.
    ''' </summary>
    Public Const PI_DECIMAL_DIGITS As String = NameOf(NumDecimalDigits)
    Public Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)
            ' Guarding on inequality means assigning the current value raises no event, which also
            ' keeps Load from notifying for fields that already match.
            If _numDecimalDigits <> value Then
                _numDecimalDigits = value
                OnPropertyChanged("NumDecimalDigits")
            End If
        End Set
    End Property

    Private _showTrailingZeros As Boolean
    Public Const PI_TRAILING_ZEROS As String = NameOf(ShowTrailingZeros)
    Public Property ShowTrailingZeros As Boolean
        Get
            Return _showTrailingZeros
        End Get
        Set(value As Boolean)
            If _showTrailingZeros <> value Then
                _showTrailingZeros = value
                OnPropertyChanged("ShowTrailingZeros")
            End If
        End Set
    End Property

    Private _units As GridUnits
    Public Const PI_UNITS As String = NameOf(Units)
    Public Property Units As GridUnits
        Get
            Return _units
        End Get
        Set(value As GridUnits)
            If _units <> value Then
                _units = value
                ' The isUnits properties are read-only and computed from Units, so they can never
                ' raise their own notifications; they are announced here so bindings on them
                ' update whenever Units changes.
                OnPropertyChanged(NameOf(Units))
                OnPropertyChanged(NameOf(isUnitsMetric))
                OnPropertyChanged(NameOf(isUnitsImperial))
                OnPropertyChanged(NameOf(isUnitsProject))
                OnPropertyChanged(NameOf(isUnitsColumnSpecific))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each flag compares Units against one member, so at most one of the four can be true at a
    ''' time; for example setting Units to GridUnits.Imperial makes isUnitsImperial True and the
    ''' other three False.
    ''' </summary>
    Public Const PI_IS_UNITS_METRIC As String = NameOf(isUnitsMetric)
    Public ReadOnly Property isUnitsMetric As Boolean
        Get
            Return Units = GridUnits.Metric
        End Get
    End Property

    Public Const PI_IS_UNITS_IMPERIAL As String = NameOf(isUnitsImperial)
    Public ReadOnly Property isUnitsImperial As Boolean
        Get
            Return Units = GridUnits.Imperial
        End Get
    End Property

    Public Const PI_IS_UNITS_PROJECT As String = NameOf(isUnitsProject)
    Public ReadOnly Property isUnitsProject As Boolean
        Get
            Return Units = GridUnits.Project
        End Get
    End Property

    Public Const PI_IS_UNITS_COLUMN_SPECIFIC As String = NameOf(isUnitsColumnSpecific)
    Public ReadOnly Property isUnitsColumnSpecific As Boolean
        Get
            Return Units = GridUnits.ColumnSpecific
        End Get
    End Property

    ''' <summary>
    ''' Unit codes for individual columns are stored as plain Integers with no validation; their
    ''' meaning is left to whatever reads them.
    ''' </summary>
    Private _columnBurdenNextUnit As Integer
    Public Const PI_COLUMN_BURDEN_NEXT_UNIT As String = NameOf(ColumnBurdenNextUnit)
    Public Property ColumnBurdenNextUnit As Integer
        Get
            Return _columnBurdenNextUnit
        End Get
        Set(value As Integer)
            If _columnBurdenNextUnit <> value Then
                _columnBurdenNextUnit = value
                OnPropertyChanged(NameOf(ColumnBurdenNextUnit))
            End If
        End Set
    End Property

    Private _columnBurdenPreviousUnit As Integer
    Public Const PI_COLUMN_BURDEN_PREVIOUS_UNIT As String = NameOf(ColumnBurdenPreviousUnit)
    Public Property ColumnBurdenPreviousUnit As Integer
        Get
            Return _columnBurdenPreviousUnit
        End Get
        Set(value As Integer)
            If _columnBurdenPreviousUnit <> value Then
                _columnBurdenPreviousUnit = value
                OnPropertyChanged(NameOf(ColumnBurdenPreviousUnit))
            End If
        End Set
    End Property

    Private _columnDistanceStartReferenceLineUnit As Integer
    Public Const PI_COLUMN_DIST_START_RL_UNIT As String = NameOf(ColumnDistanceStartReferenceLineUnit)
    Public Property ColumnDistanceStartReferenceLineUnit As Integer
        Get
            Return _columnDistanceStartReferenceLineUnit
        End Get
        Set(value As Integer)
            If _columnDistanceStartReferenceLineUnit <> value Then
                _columnDistanceStartReferenceLineUnit = value
                OnPropertyChanged(NameOf(ColumnDistanceStartReferenceLineUnit))
            End If
        End Set
    End Property

    Private _columnDistanceEndReferenceLineUnit As Integer
    Public Const PI_COLUMN_DIST_END_RL_UNIT As String = NameOf(ColumnDistanceEndReferenceLineUnit)
    Public Property ColumnDistanceEndReferenceLineUnit As Integer
        Get
            Return _columnDistanceEndReferenceLineUnit
        End Get
        Set(value As Integer)
            If _columnDistanceEndReferenceLineUnit <> value Then
                _columnDistanceEndReferenceLineUnit = value
                OnPropertyChanged(NameOf(ColumnDistanceEndReferenceLineUnit))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Show flags are independent Booleans; changing one notifies only its own name.
    ''' </summary>
    Private _showBurdenPreviousColumn As Boolean
    Public Const PI_SHOW_BURDEN_PREVIOUS_COLUMN As String = NameOf(ShowBurdenPreviousColumn)
    Public Property ShowBurdenPreviousColumn As Boolean
        Get
            Return _showBurdenPreviousColumn
        End Get
        Set(value As Boolean)
            If value <> _showBurdenPreviousColumn Then
                _showBurdenPreviousColumn = value
                OnPropertyChanged(NameOf(ShowBurdenPreviousColumn))
            End If
        End Set
    End Property

    Private _showBurdenNextColumn As Boolean
    Public Const PI_SHOW_BURDEN_NEXT_COLUMN As String = NameOf(ShowBurdenNextColumn)
    Public Property ShowBurdenNextColumn As Boolean
        Get
            Return _showBurdenNextColumn
        End Get
        Set(value As Boolean)
            If value <> _showBurdenNextColumn Then
                _showBurdenNextColumn = value
                OnPropertyChanged(NameOf(ShowBurdenNextColumn))
            End If
        End Set
    End Property

    Private _showDistanceEndReferenceLineColumn As Boolean
    Public Const PI_SHOW_DISTANCE_END_RL_COLUMN As String = NameOf(ShowDistanceEndReferenceLineColumn)
    Public Property ShowDistanceEndReferenceLineColumn As Boolean
        Get
            Return _showDistanceEndReferenceLineColumn
        End Get
        Set(value As Boolean)
            If value <> _showDistanceEndReferenceLineColumn Then
                _showDistanceEndReferenceLineColumn = value
                OnPropertyChanged(NameOf(ShowDistanceEndReferenceLineColumn))
            End If
        End Set
    End Property

    Private _showDistanceStartReferenceLineColumn As Boolean
    Public Const PI_SHOW_DIST_START_RL_COLUMN As String = NameOf(ShowDistanceStartReferenceLineColumn)
    Public Property ShowDistanceStartReferenceLineColumn As Boolean
        Get
            Return _showDistanceStartReferenceLineColumn
        End Get
        Set(value As Boolean)
            If value <> _showDistanceStartReferenceLineColumn Then
                _showDistanceStartReferenceLineColumn = value
                OnPropertyChanged(NameOf(ShowDistanceStartReferenceLineColumn))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because this event implements INotifyPropertyChanged.PropertyChanged while the class lists
    ''' only IBindableObject, IBindableObject must itself inherit INotifyPropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so callers can raise notifications for arbitrary names; every setter funnels through
    ''' here with the sender set to this instance.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Copies values through the property setters rather than the fields, so listeners on this
    ''' instance receive one notification per differing value, and five when Units differs.
    ''' </summary>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        Dim stopeGridLayoutSettings As StopeLayoutGrid_Settings = TryCast(settings, StopeLayoutGrid_Settings)
        ' TryCast returns Nothing both for a null argument and for an object of another
        ' IBindableObject type, so either case leaves this instance untouched without raising an
        ' error.
        If stopeGridLayoutSettings Is Nothing Then Return
        ColumnBurdenNextUnit = stopeGridLayoutSettings.ColumnBurdenNextUnit
        ColumnBurdenPreviousUnit = stopeGridLayoutSettings.ColumnBurdenPreviousUnit
        ColumnDistanceEndReferenceLineUnit = stopeGridLayoutSettings.ColumnDistanceEndReferenceLineUnit
        ColumnDistanceStartReferenceLineUnit = stopeGridLayoutSettings.ColumnDistanceStartReferenceLineUnit

        NumDecimalDigits = stopeGridLayoutSettings.NumDecimalDigits
        ShowTrailingZeros = stopeGridLayoutSettings.ShowTrailingZeros
        ' Assigning Units here also raises the four derived isUnits notifications when the unit
        ' system differs.
        Units = stopeGridLayoutSettings.Units

        ShowBurdenNextColumn = stopeGridLayoutSettings.ShowBurdenNextColumn
        ShowBurdenPreviousColumn = stopeGridLayoutSettings.ShowBurdenPreviousColumn
        ShowDistanceEndReferenceLineColumn = stopeGridLayoutSettings.ShowDistanceEndReferenceLineColumn
        ShowDistanceStartReferenceLineColumn = stopeGridLayoutSettings.ShowDistanceStartReferenceLineColumn
    End Sub

    ''' <summary>
    ''' Satisfies IBindableObject.Clone by returning the strongly typed copy as the interface type.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As StopeLayoutGrid_Settings
        ' The new instance starts with default field values and has no subscribers yet, so events
        ' raised while Load fills it reach no one.
        Dim settings = New StopeLayoutGrid_Settings()
        settings.Load(Me)
        Return settings
    End Function
End Class
