' Holds the display options for a timing grid (decimal digits, trailing zeros, units, level of
' detail and which holes and columns are shown) as a bindable settings object. Each property
' setter compares the new value with its backing field and raises PropertyChanged only on a real
' change. Clone copies the backing fields directly into a new instance, while Load copies through
' the setters so that bound listeners are notified. DefaultValue builds the starting configuration
' through the same setters.
Imports DevComponents.DotNetBar.Metro.ColorTables
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel
Imports CalteNor.AwesomeGridEnumerations
Imports CalteNor
Imports UUBase.Common.Core.Interfaces
Imports UUBase.CoreComponents.ObjectParsing

Public Class TimingGridSettings
Implements IBindableObject
#Region " Setting Keys "

    ''' <summary>
    ''' Const for Number of Decimal Digits Pi
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_DECIMAL_DIGITS = "NumDecimalDigits"

    ''' <summary>
    ''' Const for Show Trailing Zeros Pi
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_TRAILING_ZEROS = "ShowTrailingZeros"

    ''' <summary>
    ''' Const for Units Pi
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_UNITS = "Units"


    Public Const PI_LEVEL_DETAIL = "LevelOfDetail"


    Public Const PI_SHOW_DISALBED_HOLES = "ShowDisabledHoles"

    Public Const PI_SHOW_HOLE_LENGTH_COLUMN = "ShowHoleLengthColumn"

    Public Const PI_SHOW_CHARGE_LENGTH_COLUMN = "ShowChargeLengthColumn"

    Public Const PI_SHOW_SLOT_HOLE_COLUMN = "ShowSlotHoleColumn"
#End Region

#Region " Notifications "

    ''' <summary>
    ''' Every setter raises this event with an empty property name, which by INotifyPropertyChanged
    ''' convention tells listeners that all properties may have changed and every binding should
    ''' refresh.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so other code can force a refresh; passing "" means all properties.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

#End Region

#Region " Public Properties "

    Protected _numDecimalDigits As Integer
    Private _showTrailingZeros As Boolean
    Private _units As GridUnits
    Private _levelOfDetail As GridLevelDetail
    Private _showDisabledHoles As Boolean
    Private _showHoleLengthColumn As Boolean
    Private _showChargeLengthColumn As Boolean
    Private _showSlotHoleColumn As Boolean

    ''' <summary>
    ''' DP
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)
            ' The early return avoids a redundant event. Setting 2 when the value is already 2
            ' raises nothing, while changing 1 to 3 raises one event.
            If _numDecimalDigits = value Then Return
            _numDecimalDigits = value
            OnPropertyChanged("")
        End Set
    End Property
    ''' <summary>
    ''' Determines if trailing zeros should be shown or not
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowTrailingZeros As Boolean
        Get
            Return _showTrailingZeros
        End Get
        Set(value As Boolean)
            If _showTrailingZeros <> value Then
                _showTrailingZeros = value
                OnPropertyChanged("")
            End If
        End Set
    End Property


    Public Property Units As GridUnits
        Get
            Return _units
        End Get
        Set(value As GridUnits)
            If _units = value Then Return
            _units = value
            OnPropertyChanged("")
        End Set
    End Property

    ''' <summary>
    ''' Determines the level of detail drilling that is shown in grid
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LevelOfDetail As GridLevelDetail
        Get
            Return _levelOfDetail
        End Get
        Set(value As GridLevelDetail)
            If value = _levelOfDetail Then Return
            _levelOfDetail = value
            OnPropertyChanged("")
        End Set
    End Property

    Public Property ShowDisabledHoles As Boolean
        Get
            Return _showDisabledHoles
        End Get
        Set(value As Boolean)
            If _showDisabledHoles <> value Then
                _showDisabledHoles = value
                OnPropertyChanged("")
            End If
        End Set
    End Property

    Public Property ShowHoleLengthColumn As Boolean
        Get
            Return _showHoleLengthColumn
        End Get
        Set(value As Boolean)
            If _showHoleLengthColumn = value Then Return
            _showHoleLengthColumn = value
            OnPropertyChanged("")
        End Set
    End Property

    Public Property ShowChargeLengthColumn As Boolean
        Get
            Return _showChargeLengthColumn
        End Get
        Set(value As Boolean)
            If _showChargeLengthColumn = value Then Return
            _showChargeLengthColumn = value
            OnPropertyChanged("")
        End Set
    End Property

    Public Property ShowSlotHoleColumn As Boolean
        Get
            Return _showSlotHoleColumn
        End Get
        Set(value As Boolean)
            If _showSlotHoleColumn = value Then Return
            _showSlotHoleColumn = value
            OnPropertyChanged("")
        End Set
    End Property

    ''' <summary>
    ''' The attribute arguments are resource keys for the localized display text. Hole = 0 is also
    ''' what an unassigned _levelOfDetail field holds.
    ''' </summary>
    Public Enum GridLevelDetail

        <LocalizableDescription("str_Hole")>
        Hole = 0

        <LocalizableDescription("str_Charge4")>
        Charge = 1

        <LocalizableDescription("str_Priming_Point4")>
        PrimingPoint = 2

    End Enum
#End Region

#Region " Implementation of IBindableObject "

    ''' <summary>
    ''' Creates and returns the copy of current IBindableObject.
    ''' </summary>
    ''' <returns>The object copied from current IBindableObject.</returns>
    Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone

        ' Returns the strongly typed copy through the interface, so both clone paths share the
        ' same field list.
        Return Clone()
    End Function

    ''' <summary>
    ''' Copies the current IBindableObject.
    ''' </summary>
    ''' <returns>The copy of current IBindableObject.</returns>
    ''' <remarks></remarks>
    Public Function Clone() As TimingGridSettings
        ' Assigns the private fields rather than the properties, so no PropertyChanged is raised
        ' while the copy is built. The copy starts with no event subscribers, because the event's
        ' handlers are not carried over. All eight backing fields are copied; a newly added field
        ' must be added here as well.
        Return New TimingGridSettings() With {._levelOfDetail = Me._levelOfDetail, ._showChargeLengthColumn = Me._showChargeLengthColumn,
                                 ._showDisabledHoles = Me._showDisabledHoles, ._showHoleLengthColumn = Me._showHoleLengthColumn,
                                 ._showSlotHoleColumn = Me._showSlotHoleColumn, ._showTrailingZeros = Me._showTrailingZeros, ._units = Me._units,
                                                ._numDecimalDigits = Me._numDecimalDigits}
    End Function

    ''' <summary>
    ''' Loads the properties of current object accordingly to given IBindableObject one.
    ''' </summary>
    ''' <param name="settings">The IBindableObject to be loaded to the current object.</param>
    ''' <remarks></remarks>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load

        ' An argument that is not a TimingGridSettings, including Nothing, makes TryCast return
        ' Nothing, and the call then changes nothing and raises no error.
        Dim pi As TimingGridSettings = TryCast(settings, TimingGridSettings)
        If pi IsNot Nothing Then
            ' Each assignment goes through a setter, so listeners receive one event per value that
            ' actually differs. They can therefore see a partly loaded state between assignments.
            ' Loading from an identical instance raises no events.
            Me.LevelOfDetail = pi.LevelOfDetail
            Me.ShowChargeLengthColumn = pi.ShowChargeLengthColumn
            Me.ShowDisabledHoles = pi.ShowDisabledHoles
            Me.ShowHoleLengthColumn = pi.ShowHoleLengthColumn
            Me.ShowSlotHoleColumn = pi.ShowSlotHoleColumn
            Me.ShowTrailingZeros = pi.ShowTrailingZeros
            Me.Units = pi.Units
            Me.NumDecimalDigits = pi.NumDecimalDigits
        End If

    End Sub

    ''' <summary>
    ''' Gets the instance with the values assigned by default.
    ''' </summary>
    ''' <returns>The instance of Timing Grid Settings with the default values.</returns>
    ''' <remarks></remarks>
    Public Shared Function DefaultValue() As TimingGridSettings
        ' The setters run on a new instance whose fields start at 0, False and the first enum
        ' value. LevelOfDetail = Hole equals 0 and returns early, and the change to
        ' NumDecimalDigits = 1 raises an event that has no subscribers yet. ShowDisabledHoles and
        ' ShowSlotHoleColumn are not listed, so they stay False.
        Return New TimingGridSettings With {.NumDecimalDigits = 1,
                                           .ShowTrailingZeros = True, .Units = GridUnits.Metric, .LevelOfDetail = GridLevelDetail.Hole,
                                           .ShowHoleLengthColumn = False, .ShowChargeLengthColumn = False}
    End Function

#End Region

End Class
