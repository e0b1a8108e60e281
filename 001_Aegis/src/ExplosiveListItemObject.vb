' Wraps either a repository explosive or a bare placeholder name as a bindable list item whose
' properties return display text. The constructor used decides the mode for the item's lifetime,
' because the explosive can only be set there. Without an explosive, Name falls back to the
' placeholder name, and ID, Density and Manufacturer return empty strings. Listeners are notified
' through PropertyChanged, with the PI_ constants as property names.
Imports calmeZo.Utilities.Strings
Imports System.ComponentModel
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units

Public Class ExplosiveListItemObject
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Placeholder item; both values go through the setters, which raise PropertyChanged before any
    ''' handler can have been attached.
    ''' </summary>
    Public Sub New(_EmptyExplosiveName As String, _DisplayBaseNames As Boolean)
        EmptyExplosiveName = _EmptyExplosiveName
        DisplayBaseUnits = _DisplayBaseNames
    End Sub

    Public Sub New(_EmptyExplosiveName As String)
        EmptyExplosiveName = _EmptyExplosiveName
    End Sub

    ''' <summary>The row of an explosive of the repository.</summary>
    Public Sub New(explosive As UUBase.Common.Core.Explosive)
        ' This mode leaves the placeholder name Nothing and DisplayBaseUnits False.
        _explosive = explosive
    End Sub

    ''' <summary>
    '''     Fired when a property on the Explosive changes
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ' ReSharper disable once MemberCanBePrivate.Global
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Property EmptyExplosiveName As String
        Get
            Return _explosiveName
        End Get
        Set(value As String)
            If String.Equals(_explosiveName, value) Then Return
            _explosiveName = value
            ' Name reads this field only while no explosive is wrapped, so only then does a change
            ' here alter Name and raise its notification.
            If _explosive Is Nothing Then OnPropertyChanged(PI_NAME)
        End Set
    End Property

    Public Const PI_DISPLAY_BASE_UNITS As String = NameOf(DisplayBaseUnits)

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            If _displayBaseUnits = value Then Return
            _displayBaseUnits = value
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    Public ReadOnly Property Explosive As UUBase.Common.Core.Explosive
        Get
            Return _explosive
        End Get
    End Property

    Public Const PI_NAME As String = NameOf(Name)

    Public ReadOnly Property Name As String
        Get
            If _explosive Is Nothing Then Return _explosiveName
            Return _explosive.Name
        End Get
    End Property

    Public Const PI_ID As String = "Id"

    Public ReadOnly Property ID As String
        Get
            If _explosive Is Nothing Then Return String.Empty
            Return _explosive.ExplosiveID.ToString()
        End Get
    End Property

    Public Const PI_DENSITY As String = NameOf(Density)

    Public ReadOnly Property Density As String
        Get
            ' A placeholder, or a loaded density for which isNanOrZero holds, shows as an empty
            ' cell instead of formatted text.
            If _explosive Is Nothing OrElse _explosive.LoadedDensity.isNanOrZero() Then Return String.Empty

            ' A converter between g_cc and kg_m3 is built on every read; every other FormatDecimal
            ' argument is fixed, so the text varies only with the density and DisplayBaseUnits.
            Dim density_converter = New DensityConverter(UUBase.Common.Math.Units.Density.unit.g_cc, UUBase.Common.Math.Units.Density.unit.kg_m3)
            Return _explosive.LoadedDensity.FormatDecimal(density_converter, DisplayBaseUnits, 2, True, True, " "c)
        End Get
    End Property

    Public Const PI_MANUFACTURER As String = NameOf(Manufacturer)

    Public ReadOnly Property Manufacturer As String
        Get
            If _explosive Is Nothing Then Return String.Empty
            Return _explosive.ManufacturerName
        End Get
    End Property

    ''' <summary>
    ''' List controls that show an object's text therefore show the placeholder or explosive name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    Private _explosiveName As String
    Private _displayBaseUnits As Boolean
    Private _explosive As UUBase.Common.Core.Explosive
End Class
