' Stores a drill's manufacturer, name and ring coordinate convention. Changes to Manufacturer and
' Name are announced through PropertyChanged. The constructors write the backing fields directly,
' so creating a Drill raises no events. The shared constructor checks the license before the type
' is first used.
Imports System.ComponentModel

Namespace IREDES.Core
<LicenseProvider(GetType(Licensing.ActivationLicenseProvider))> Public Class Drill
    Implements INotifyPropertyChanged


#Region "PROPERTY LISTS"
    Public Const PI_MANUFACTURER As String = "Manufacturer"
    Private _Manufacturer As String
    Public Const PI_NAME As String = "Name"
    Private _Name As String
#End Region

#Region "FIELDS"
    Private _RingCoordinateConvention As Ring.Transformation
#End Region


    Public Property Manufacturer As String
        Get
            Return _Manufacturer
        End Get
        Set(value As String)
            ' String.Compare returns 0 for equal strings, including two Nothing values, so
            ' assigning the current value raises no event.
            If Not (String.Compare(_Manufacturer, value) = 0) Then
                _Manufacturer = value
                OnPropertyChanged(Me.PI_MANUFACTURER)
            End If
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            If Not String.Compare(_Name, value) = 0 Then
                _Name = value
                OnPropertyChanged(Me.PI_NAME)
            End If
        End Set
    End Property

    Public Property RingCoordinateConvention As Ring.Transformation
        Get
            Return Me._RingCoordinateConvention
        End Get
        Set(value As Ring.Transformation)
            ' Unlike Manufacturer and Name, this setter has no equality check and raises no
            ' PropertyChanged, so bound listeners are not told of changes.
            Me._RingCoordinateConvention = value
        End Set
    End Property

    Public Sub New(manufacturer As String, name As String)
        _Manufacturer = manufacturer
        _Name = name
    End Sub

    Public Sub New(manufacturer As String, name As String, ringCoordinateConvention As Ring.Transformation)
        ' Chains to the two-argument constructor so the name fields are set in one place.
        Me.New(manufacturer, name)
        _RingCoordinateConvention = ringCoordinateConvention
    End Sub

#Region "PROPERTY CHANGED"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

    Shared Sub New()
        ' LicenseManager.Validate throws LicenseException if the provider grants no license;
        ' thrown from a shared constructor, this surfaces as TypeInitializationException on first
        ' use of Drill.
        LicenseManager.Validate(GetType(Drill))
    End Sub

End Class
End Namespace
