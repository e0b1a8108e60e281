' Wraps an optional Explosive as a list item whose read-only properties turn its data into display
' strings, with change notification through INotifyPropertyChanged. When no explosive is wrapped,
' Name falls back to EmptyExplosiveName while ID, Density and Manufacturer return empty strings.
' DisplayBaseUnits is the only setting that changes how Density is formatted, and it raises
' PropertyChanged when it flips.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Public Class ExplosiveListItemObject
    Implements INotifyPropertyChanged
    Private _emptyExplosiveName As [String]
    Private _displayBaseUnits As [Boolean]


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public, so outside code can also raise notifications for any property name, such as the PI_
    ''' constants.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#Region "ValueObjectPropertyInfos"
    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
#End Region

    Private _explosive As Explosive
    Public Const PI_NAME As String = "Name"
    Public Const PI_ID As String = "Id"
    Public Const PI_DENSITY As String = "Density"
    Public Const PI_MANUFACTURER As String = "Manufacturer"

    ''' <summary>
    ''' The explosive may be Nothing and cannot be replaced later, so the item stays a placeholder
    ''' or a real entry for its whole life.
    ''' </summary>
    Public Sub New(ByVal explosive As Explosive)
        _explosive = explosive
    End Sub

#Region "Property_Change"

    Public Property EmptyExplosiveName() As [String]
        Get
            Return _emptyExplosiveName
        End Get
        Set(ByVal value As [String])
            ' Notifies only when the value really changes and no explosive is wrapped, because
            ' only then does Name show this text.
            If String.Equals(_emptyExplosiveName, value) = False Then
                _emptyExplosiveName = value
                If _explosive Is Nothing Then
                    OnPropertyChanged("EmptyExplosiveName")
                End If
            End If
        End Set
    End Property


    Public Property DisplayBaseUnits() As [Boolean]
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As [Boolean])
            ' Raises the event only on a real change, so setting the same value twice stays
            ' silent.
            If _displayBaseUnits <> value Then
                _displayBaseUnits = value
                OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
            End If
        End Set
    End Property

#End Region

    Public ReadOnly Property Explosive() As Explosive
        Get
            Return _explosive
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Dim result As String = _emptyExplosiveName
            If _explosive IsNot Nothing Then
                result = _explosive.Name
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ID() As String
        Get
            Dim idTarget As String = String.Empty
            If _explosive IsNot Nothing Then
                idTarget = _explosive.ExplosiveID.ToString()
            End If
            Return idTarget
        End Get
    End Property

    Public ReadOnly Property Density() As String
        Get
            Dim converter As DensityConverter = Nothing

            ' A new converter between g/cm³ and kg/m³ is built on every read and handed to
            ' FormatDecimal together with DisplayBaseUnits.
            converter = New DensityConverter(UUBase.Common.Math.Units.Density.unit.g_per_cubicCm, UUBase.Common.Math.Units.Density.unit.kg_per_cubicM)
            ' A missing explosive, or a LoadedDensity that is NaN or zero, gives an empty string
            ' instead of a formatted number.
            If _explosive IsNot Nothing AndAlso DoubleExtensions.isNanOrZero(_explosive.LoadedDensity) = False Then
                Return _explosive.LoadedDensity.FormatDecimal(converter, DisplayBaseUnits, 2, True, True, CChar(" "))
            End If

            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property Manufacturer() As String
        Get
            Dim result As String = String.Empty
            If _explosive IsNot Nothing Then
                result = _explosive.ManufacturerName
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' List controls that display ToString therefore show the explosive's name or the placeholder
    ''' text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
