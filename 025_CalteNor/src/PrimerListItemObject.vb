' Adapts a Primer for display in list and combo controls, exposing its fields as ready-made
' strings and raising change notifications by property name. An instance may wrap no primer at
' all. In that case Name falls back to EmptyPrimerName, and every other text property returns an
' empty string. The DisplayBaseUnits flag is passed to each unit formatter, so the same instance
' can show weight and density in either unit of its converter pair. The PI_ constants are the
' names used when raising PropertyChanged.
Imports System.ComponentModel
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Imports UUBase.Common.Core

<LicenseProvider(GetType(AegisControlLicenseProviderEx))> _
Public Class PrimerListItemObject

    Implements INotifyPropertyChanged

    ''' <summary>
    ''' LicenseManager.Validate throws if no valid license is granted, so the first use of this type
    ''' fails before any instance exists.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(PrimerListItemObject))
    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        ' PropertyChangedEvent is the hidden backing field of the event. Copying it to a local
        ' means a handler removed after the null check cannot cause a null call.
        Dim Handler As PropertyChangedEventHandler = PropertyChangedEvent
        If Handler IsNot Nothing Then
            Handler(Me, New PropertyChangedEventArgs(str))
        End If
    End Sub

#Region " Wrapper Definitions "

    Private _EmptyPrimerName As String

    ''' <summary>
    ''' Text shown as Name when no primer is wrapped.
    ''' </summary>
    Public Property EmptyPrimerName As String
        Get
            Return _EmptyPrimerName
        End Get
        Set(value As String)
            If Not String.Equals(_EmptyPrimerName, value) Then
                _EmptyPrimerName = value
                ' A Name change is raised only when there is no primer, since otherwise Name comes
                ' from the primer and is unaffected.
                If _Primer Is Nothing Then
                    OnPropertyChanged(PI_NAME)
                End If
            End If
        End Set
    End Property

    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
    Private _DisplayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _DisplayBaseUnits <> value Then
                _DisplayBaseUnits = value
                ' Only this flag's name is raised here. The Weight and Density strings read the
                ' flag each time they are fetched.
                OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
            End If
        End Set
    End Property

    Private _Primer As Primer

    ''' <summary>
    ''' The primer is fixed at construction and there is no setter, so the wrapped item never
    ''' changes for an instance. Passing Nothing yields a placeholder entry.
    ''' </summary>
    Public Sub New(ByVal primer As Primer)
        _Primer = primer
    End Sub
    Public ReadOnly Property Primer As Primer
        Get
            Return _Primer
        End Get
    End Property

    Public Const PI_NAME As String = "Name"
    Public ReadOnly Property Name As String
        Get
            If _Primer IsNot Nothing Then
                Return _Primer.Name
            End If
            Return EmptyPrimerName
        End Get
    End Property

    Public Const PI_ID As String = "Id"
    Public ReadOnly Property ID As String
        Get
            If _Primer IsNot Nothing Then
                Return _Primer.PrimerID.ToString()
            End If
            Return String.Empty
        End Get
    End Property

    Public Const PI_WEIGHT As String = "Weight"
    Public ReadOnly Property Weight As String
        Get
            If _Primer IsNot Nothing Then
                ' A NaN or zero weight is treated as unset and shown as an empty string rather
                ' than a formatted zero.
                If _Primer.UnitWeight.isNanOrZero = False Then
                    ' The converter pairs grams with grains, and DisplayBaseUnits selects which
                    ' side of that pair is shown.
                    Return _Primer.UnitWeight.FormatDecimal(New WeightConverter(UUBase.Common.Math.Units.Weight.unit.gram, UUBase.Common.Math.Units.Weight.unit.grain), DisplayBaseUnits, 2, True, True, " "c)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    Public Const PI_DENSITY As String = "Density"
    Public ReadOnly Property Density As String
        Get
            If _Primer IsNot Nothing Then
                ' As with weight, a NaN or zero density yields an empty string.
                If _Primer.Density.isNanOrZero = False Then
                    Return _Primer.Density.FormatDecimal(New DensityConverter(UUBase.Common.Math.Units.Density.unit.GramliterPerML, UUBase.Common.Math.Units.Density.unit.GrainsPerCC), DisplayBaseUnits, 2, True, True, " "c)
                End If
            End If
            Return String.Empty
        End Get
    End Property

    Public Const PI_MANUFACTURER As String = "Manufacturer"
    Public ReadOnly Property Manufacturer As String
        Get
            If _Primer IsNot Nothing Then
                Return _Primer.ManufacturerName
            End If
            Return String.Empty
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returning Name lets controls that fall back to ToString show the primer name, or the
    ''' placeholder text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
