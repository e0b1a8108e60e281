' Describes one edge of a closed outline by its ID, its start and end points, and the ID of the
' line that follows it, so lines chain by ID. FromPoints turns an ordered point sequence into such
' a ring. transform maps both endpoints through a matrix into a new Line that keeps both IDs.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace IREDES.Core
<LicenseProvider(GetType(Licensing.ActivationLicenseProvider))> Partial Public Class Line

#Region "FIELDS"
    Private _LineID As Integer
    Private _NextLineID As Integer
    Private _StartPoint As Point3
    Private _EndPoint As Point3
#End Region

    Public Sub New(lineID As Integer, startPoint As Point3, endPoint As Point3, nextLineID As Integer)
        _LineID = lineID
        _StartPoint = startPoint
        _EndPoint = endPoint
        _NextLineID = nextLineID
    End Sub

#Region "PROPERTIES"
    Public ReadOnly Property LineID As Integer
        Get
            Return _LineID
        End Get
    End Property

    Public ReadOnly Property NextLineID As Integer
        Get
            Return _NextLineID
        End Get
    End Property

    Public ReadOnly Property StartPoint As Point3
        Get
            Return _StartPoint
        End Get
    End Property

    Public ReadOnly Property EndPoint As Point3
        Get
            Return _EndPoint
        End Get
    End Property
#End Region

    Public Function transform(transformation As Double(,)) As Line
        Return New Line(Me.LineID, Me.StartPoint.transform(transformation), Me.EndPoint.transform(transformation), Me.NextLineID)
    End Function

    Public Shared Function FromPoints(points As IEnumerable(Of Point3)) As List(Of Line)
        Dim Lines As New List(Of Line)
        ' Line IDs start at 1, and each line's next ID is its own ID plus one.
        Dim rowIndex As Integer = 1
        For pointIndex = 0 To points.Count - 2
            Lines.Add(New Line(rowIndex, points(pointIndex), points(pointIndex + 1), rowIndex + 1))
            rowIndex += 1
        Next
        ' Closes the ring back to the first point with next ID 1. For example, points A, B and C
        ' give 1: A→B (next 2), 2: B→C (next 3) and 3: C→A (next 1). A single point gives one line
        ' from the point to itself. At least one point is required.
        Lines.Add(New Line(rowIndex, points(points.Count - 1), points(0), 1))
        Return Lines
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(Line))
    End Sub

End Class
End Namespace
