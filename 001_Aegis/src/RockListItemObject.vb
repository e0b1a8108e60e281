' Wraps either a Rock or a placeholder name as one bindable list row, turning the rock's fields
' into display text. Each getter reads the wrapped rock afresh on every call, so the values are
' never cached. Within the class, change events are raised only from the EmptyRockName and
' DisplayBaseUnits setters. A row without a rock shows the placeholder as its name and leaves
' every other column blank.
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports UUBase.Extensions

Public Class RockListItemObject
    Implements INotifyPropertyChanged

    ''' <summary>The row of the rock given.</summary>
    Public Sub New(rock As Rock)
        ' The rock field is only ever assigned here, so a row never switches between rock mode and
        ' placeholder mode, and EmptyRockName stays Nothing.
        _Rock = rock
    End Sub

    ''' <summary>The empty row, showing the name given.</summary>
    Public Sub New(emptyRockName As String)
        _emptyRockName = emptyRockName
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Being public, this lets outside code raise a change for any property name; the PI_ constants
    ''' hold names for that purpose.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _emptyRockName As String
    Public Property EmptyRockName As String
        Get
            Return _emptyRockName
        End Get
        Set(value As String)
            If String.Equals(_emptyRockName, value) Then Return
            _emptyRockName = value
            ' Name shows the placeholder only when no rock is wrapped, so for a rock row the new
            ' value is stored silently.
            If _Rock IsNot Nothing Then Return
            OnPropertyChanged("Name")
        End Set
    End Property

    Public Const PI_DISPLAY_BASE_UNITS = "DisplayBaseUnits"
    Private _displayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            ' An equal value returns early, so bound views are not refreshed for nothing.
            If Me._displayBaseUnits = value Then Return
            Me._displayBaseUnits = value
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    Private _Rock As Rock
    Public ReadOnly Property Rock As Rock
        Get
            Return _Rock
        End Get
    End Property

    Public Const PI_NAME = "Name"
    Public ReadOnly Property Name As String
        Get
            If _Rock IsNot Nothing Then Return _Rock.Name
            Return _emptyRockName
        End Get
    End Property

    Public Const PI_ID = "Id"
    Public ReadOnly Property ID As String
        Get
            ' OreID is turned into text for rock rows; placeholder rows get an empty string.
            If _Rock IsNot Nothing Then Return _Rock.OreID.ToString()
            Return String.Empty
        End Get
    End Property

    Public Const PI_DENSITY As String = "Density"
    Public ReadOnly Property Density As String
        Get
            Dim cv As DensityConverter = Nothing
            ' A NaN or zero density gives a blank cell rather than a "0" reading.
            If _Rock IsNot Nothing AndAlso Not _Rock.Density.isNanOrZero Then
                ' The converter pairs kg/m3 with g/cm3, and DisplayBaseUnits goes to FormatDecimal
                ' along with it, so the flag steers the text's units.
                cv = New DensityConverter(UUBase.Common.Math.Units.Density.unit.kg_m3, UUBase.Common.Math.Units.Density.unit.gr_cm3)
                Return _Rock.Density.FormatDecimal(cv, DisplayBaseUnits, 2, True, True, " "c)
            End If

            Return String.Empty
        End Get
    End Property

    Public Const PI_PWAVE = "PWave"
    Public ReadOnly Property PWave As String
        Get
            ' Unlike Density, the m/s to ft/s converter is built before the rock check, even for
            ' rows that return blank.
            Dim cv As VelocityConverter = New VelocityConverter(Velocity.Unit.m_s, Velocity.Unit.ft_s)
            If _Rock IsNot Nothing AndAlso Not _Rock.PWaveVelocity.isNanOrZero Then Return _Rock.PWaveVelocity.FormatDecimal(cv, DisplayBaseUnits, 2, True, True, " "c)
            Return String.Empty
        End Get
    End Property

    Public Const PI_SWAVE = "SWave"
    Public ReadOnly Property SWave As String
        Get
            Dim cv As VelocityConverter = New VelocityConverter(Velocity.Unit.m_s, Velocity.Unit.ft_s)
            If _Rock IsNot Nothing AndAlso Not _Rock.SWaveVelocity.isNanOrZero Then Return _Rock.SWaveVelocity.FormatDecimal(cv, DisplayBaseUnits, 2, True, True, " "c)
            Return String.Empty
        End Get
    End Property

    Public Const PI_STATIC_COMPRESSIVE_STRENGTH = "StaticCompressiveStrength"
    Public ReadOnly Property StaticCompressiveStrength As String
        Get
            If _Rock IsNot Nothing AndAlso Not _Rock.StaticCompressiveStrength.isNanOrZero Then
                ' Both strength columns pair MPa with psi and pass the same formatting arguments
                ' as the other columns.
                Dim cv As New PressureConverter(Pressure.unit.MPa, Pressure.unit.psi)
                Return _Rock.StaticCompressiveStrength.FormatDecimal(cv, DisplayBaseUnits, 2, True, True, " "c)
            End If

            Return String.Empty
        End Get
    End Property

    Public Const PI_STATIC_TENSILE_STRENGTH = "StaticTensileStrength"
    Public ReadOnly Property StaticTensileStrength As String
        Get
            If _Rock IsNot Nothing AndAlso Not _Rock.StaticTensileStrength.isNanOrZero Then
                Dim cv As PressureConverter = New PressureConverter(Pressure.unit.MPa, Pressure.unit.psi)
                Return _Rock.StaticTensileStrength.FormatDecimal(cv, DisplayBaseUnits, 2, True, True, " "c)
            End If

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Controls that show the object without a binding display the rock name or the placeholder.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
