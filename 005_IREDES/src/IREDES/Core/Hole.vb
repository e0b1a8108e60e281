' Holds one hole record: an ID, a name, collar and toe points, a diameter, a survey flag and an
' optional pivot point. The values are set only by the constructor and read through read-only
' properties. transform returns a new Hole whose points are mapped through a matrix and leaves the
' original unchanged. Holes builds on this to transform whole lists.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace IREDES.Core
<LicenseProvider(GetType(Licensing.ActivationLicenseProvider))> Partial Public Class Hole

#Region "FIELDS"
    Private _HoleID As Integer
    Private _Name As String
    Private _Collar As Point3
    Private _Toe As Point3
    Private _Diameter As Double
    Private _Surveyed As Boolean
    Private _Pivot As Point3
#End Region

    ''' <summary>
    ''' Leaves every field at its default: zero ID and diameter, False for Surveyed and Nothing for
    ''' the name and points.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(holeID As Integer, name As String, collar As Point3, toe As Point3, diameter As Double, surveyed As Boolean, pivot As Point3)
        _HoleID = holeID
        _Name = name
        _Collar = collar
        _Toe = toe
        _Diameter = diameter
        _Surveyed = surveyed
        _Pivot = pivot
    End Sub

#Region "PROPERTIES"
    Public ReadOnly Property HoleID As Integer
        Get
            Return _HoleID
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property Collar As Point3
        Get
            Return _Collar
        End Get
    End Property

    Public ReadOnly Property Toe As Point3
        Get
            Return _Toe
        End Get
    End Property

    Public ReadOnly Property Diameter As Double
        Get
            Return _Diameter
        End Get
    End Property

    Public ReadOnly Property Surveyed As Boolean
        Get
            Return _Surveyed
        End Get
    End Property

    Public ReadOnly Property Pivot As Point3
        Get
            Return _Pivot
        End Get
    End Property
#End Region


    Public Function transform(transformation As Double(,)) As Hole
        ' Pivot may be Nothing and is transformed only when present, while Collar and Toe are
        ' always transformed and must be set. Diameter is copied unchanged, so a scaling matrix
        ' does not resize it.
        Return New Hole(Me.HoleID, Me.Name, Me.Collar.transform(transformation), Me.Toe.transform(transformation), Me.Diameter, Me.Surveyed, If(Me.Pivot Is Nothing, Nothing, Me.Pivot.transform(transformation)))
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(Hole))
    End Sub

End Class
End Namespace
