Imports System.ComponentModel
Imports calmeZo.Utilities
Imports UU_IO.Datamine
Imports UU_IO.Datamine.Structures
Imports System.XML
Imports UUBase.Common.Math.Geometry

Namespace UU_IO.Datamine
''' <summary>
''' The provider named here is the one that the LicenseManager.Validate call in the shared
''' constructor consults for this type.
''' </summary>
<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class DatamineHole
    Public Property Points As New List(Of HolePoint)
    Public Property Name As String
    Public Property Pivot As HolePoint
    Public Property Comments As String
    Public Property BreakThrough As Boolean
    Public Property Charges As ICollection(Of DeswikCharge) = New List(Of DeswikCharge)
    Public Property Radius As Double

    ''' <summary>
    ''' This runs once, before the type is first used. If the check fails it throws, and every later
    ''' use of the type then fails with a TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(DatamineHole))
    End Sub

    ''' <summary>
    ''' The nested point runs its own licence check and keeps its index alongside the inherited
    ''' coordinates.
    ''' </summary>
    <LicenseProvider(GetType(ComponentLicenseProvider))>
    Public Class HolePoint
        Inherits UUBase.Common.Math.Geometry.Point3
        Public Property index As Integer

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal index As Integer)
            MyBase.New(x, y, z)
            Me.index = index
        End Sub

        Shared Sub New()
            LicenseManager.Validate(GetType(HolePoint))
        End Sub
    End Class
End Class

<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class DatamineRing
    ''' <summary>
    ''' Name of this holering
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name As String
    ''' <summary>
    ''' Degrees measured FROM true north
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Azimuth As Double
    ''' <summary>
    ''' Degrees FROM horizontal
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Dip As Double
    ''' <summary>
    ''' Holes are keyed by an integer, and Add throws if a hole already exists under that key.
    ''' </summary>
    Public Property Holes As New Dictionary(Of Integer, DatamineHole)
    ''' <summary>
    ''' Origin data for the ring. Pivot point of the ring.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Origin As Point3
    Public Property DrillRingName As String
    Public Property Dump As String

    Shared Sub New()
        LicenseManager.Validate(GetType(DatamineRing))
    End Sub
End Class

''' <summary>
''' The first use of a charge also triggers the licence check.
''' </summary>
<LicenseProvider(GetType(ComponentLicenseProvider))>
Public Class DeswikCharge
    Public Property Collar As Double
    Public Property Toe As Double
    ''' <summary>
    ''' Set or retrieve the name of the ring this hole/charge belongs to.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This is used to sort the holes into the corresponding ring.</remarks>
    Public Property Name As String

    Shared Sub New()
        LicenseManager.Validate(GetType(DeswikCharge))
    End Sub
End Class
End Namespace
