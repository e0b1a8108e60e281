' Turns the string table built by CSVRingReader into DatamineRing objects for Aegis-style ring
' listings. The reader first asks IsExpectedFormat whether the file's headers fit, and only then
' passes the table to Parse. Parse groups rows by ring name and, within a ring, by hole name.
' Every coordinate goes through NewPoint3, so the optional unit converter is applied in one place.
' The comparer given to the constructor decides how header names are matched; the reader supplies
' a case-insensitive one.
Imports System
Imports System.Data
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' Expects input format to be according to the Aegis specification.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CSVRingReaderAegis
        Implements IDatamineRingFormat

        Private Const RING_HEADER As String = "RING"
        Private Const AZIMUTH_HEADER As String = "AZIMUTH"
        Private Const DIP_HEADER As String = "DIP"
        Private Const XORIG_HEADER As String = "XORIG"
        Private Const YORIG_HEADER As String = "YORIG"
        Private Const ZORIG_HEADER As String = "ZORIG"
        Private Const HOLE_HEADER As String = "HOLE"
        Private Const PTN_HEADER As String = "PTN"
        Private Const XP_HEADER As String = "XP"
        Private Const YP_HEADER As String = "YP"
        Private Const ZP_HEADER As String = "ZP"
        Private Const XPIVOT_HEADER As String = "XPIVOT"
        Private Const YPIVOT_HEADER As String = "YPIVOT"
        Private Const ZPIVOT_HEADER As String = "ZPIVOT"

        ''' <summary>
        ''' Used only by IsExpectedFormat, so header matching follows whatever equality the caller
        ''' supplies.
        ''' </summary>
        Private ReadOnly _equalityComparer As IEqualityComparer(Of String)
        Private ReadOnly _errors As List(Of Tuple(Of Integer, String))
        ''' <summary>
        ''' When Nothing, NewPoint3 keeps coordinates as read.
        ''' </summary>
        Private _converter As UnitConverter


        Public Sub New(ByVal comp As IEqualityComparer(Of String), ByVal conv As UnitConverter)
            _errors = New List(Of Tuple(Of Integer, String))
            _equalityComparer = comp
            _converter = conv
        End Sub

        Public Function IsExpectedFormat(ByVal headers As IEnumerable(Of String)) As Boolean Implements IDatamineRingFormat.IsExpectedFormat
            ' Every listed header must be present, while extra columns and column order do not
            ' matter. A file lacking any one of them, such as RING, is rejected here, and the
            ' reader then reports an unrecognized format.
            Return headers.Contains(HOLE_HEADER, _equalityComparer) _
                AndAlso headers.Contains(PTN_HEADER, _equalityComparer) _
                AndAlso headers.Contains(XORIG_HEADER, _equalityComparer) _
                AndAlso headers.Contains(YORIG_HEADER, _equalityComparer) _
                AndAlso headers.Contains(ZORIG_HEADER, _equalityComparer) _
                AndAlso headers.Contains(XP_HEADER, _equalityComparer) _
                AndAlso headers.Contains(YP_HEADER, _equalityComparer) _
                AndAlso headers.Contains(ZP_HEADER, _equalityComparer) _
                AndAlso headers.Contains(RING_HEADER, _equalityComparer) _
                AndAlso headers.Contains(My.Resources.AegisRingHeadings_XORIG, _equalityComparer) _
                AndAlso headers.Contains(My.Resources.AegisRingHeadings_YORIG, _equalityComparer) _
                AndAlso headers.Contains(My.Resources.AegisRingHeadings_ZORIG, _equalityComparer)
        End Function

        ''' <summary>
        ''' User-Recognized name/type of the format that this CSV Ring could be read in as. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property FormatName As String Implements IDatamineRingFormat.FormatName
            Get
                Return My.Resources.AegisRingHeadings_Aegis
            End Get
        End Property

        Public ReadOnly Property Errors As List(Of Tuple(Of Integer, String)) Implements IDatamineRingFormat.Errors
            Get
                Return _errors
            End Get
        End Property

        Private Function NewPoint3(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Point3
            ' Each axis goes through ConvertToBase on its own; without a converter the three
            ' values pass through unchanged.
            If _converter IsNot Nothing Then
                Return New Point3(_converter.ConvertToBase(x), _converter.ConvertToBase(y), _converter.ConvertToBase(z))
            Else
                Return New Point3(x, y, z)
            End If
        End Function

        ''' <summary>
        ''' Parse the given datatable of already read rings
        ''' </summary>
        ''' <param name="dt">The given datatable after passing format tests</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Parse(ByVal dt As DataTable) As List(Of DatamineRing) Implements IDatamineRingFormat.Parse
            ' Hole key counter shared by all rings and never reset per ring: if ring A gets two
            ' holes and ring B one, their keys are 0, 1 and 2.
            Dim i As Integer = 0
            ' The table's column lookup falls back to a case-insensitive match, so these names
            ' also find the lowercased headers the reader creates.
            Dim isAzimuthColPresent = dt.Columns.Contains(My.Resources.RingListingHeadings_AZIMUTH)
            Dim isDipColPresent = dt.Columns.Contains(My.Resources.RingListingHeadings_DIP)
            Dim parsedRings = New Dictionary(Of String, DatamineRing)

            Dim holeNum As Integer
            Dim coordinates As Point3
            Dim heelPoint As DatamineHole.HolePoint
            Dim toePoint As DatamineHole.HolePoint

            For Each rowVals As DataRow In dt.Rows
                Dim holeName As String

                ' Every cell is a string here; CInt and CDbl throw if a cell is blank, absent on a
                ' short row, or non-numeric, and that stops the whole parse.
                holeNum = CInt(rowVals(HOLE_HEADER))
                holeName = rowVals(PTN_HEADER).ToString()

                ' XORIG/YORIG/ZORIG give the heel and XP/YP/ZP give the toe; both points carry the
                ' row's HOLE number.
                coordinates = NewPoint3(CDbl(rowVals(XORIG_HEADER)), CDbl(rowVals(YORIG_HEADER)), CDbl(rowVals(ZORIG_HEADER)))
                heelPoint = New DatamineHole.HolePoint(coordinates.x, coordinates.y, coordinates.z, holeNum)
                coordinates = NewPoint3(CDbl(rowVals(XP_HEADER)), CDbl(rowVals(YP_HEADER)), CDbl(rowVals(ZP_HEADER)))
                toePoint = New DatamineHole.HolePoint(coordinates.x, coordinates.y, coordinates.z, holeNum)

                Dim thisRingName As String

                thisRingName = rowVals(RING_HEADER).ToString()

                ' Only the first row of a ring sets its name, azimuth, dip and origin; later rows
                ' of the same ring keep those values even if their cells differ.
                If Not parsedRings.ContainsKey(thisRingName) Then
                    Dim newRing = New DatamineRing

                    newRing.Name = thisRingName.ToString()
                    If isAzimuthColPresent Then
                        newRing.Azimuth = CDbl(rowVals(My.Resources.RingListingHeadings_AZIMUTH))
                    End If
                    If isDipColPresent Then
                        newRing.Dip = CDbl(rowVals(My.Resources.RingListingHeadings_DIP))
                    End If

                    newRing.Origin = NewPoint3(CDbl(rowVals(My.Resources.AegisRingHeadings_XORIG)), CDbl(rowVals(My.Resources.AegisRingHeadings_YORIG)), CDbl(rowVals(My.Resources.AegisRingHeadings_ZORIG)))

                    parsedRings.Add(thisRingName, newRing)
                End If

                ' Holes are matched on the PTN text with an ordinal, case-sensitive comparison, so
                ' "p1" and "P1" become separate holes.
                Dim nnHoles = From h In parsedRings(thisRingName).Holes.Values Where String.Equals(h.Name,
                                                                                holeName)
                Select h

                If nnHoles.Count > 0 Then

                    ' For an existing hole only this row's toe is appended. This row's heel is ignored,
                    ' and the pivot stays as set by the hole's first row.
                    nnHoles.First().Points.Add(toePoint)
                Else
                    ' A new hole starts with its heel as the first point and its toe as the pivot;
                    ' for example, rows r1 then r2 for hole P1 give Points = [heel of r1, toe of
                    ' r2] and Pivot = toe of r1.
                    Dim newHole As New DatamineHole()
                    newHole.Name = rowVals(My.Resources.AegisRingHeadings_PTN).ToString()
                    newHole.Points.Add(heelPoint)
                    newHole.Pivot = toePoint
                    parsedRings(thisRingName).Holes.Add(i, newHole)

                    i = i + 1
                End If
            Next

            ' One ring per distinct RING value is returned, built from the dictionary's values.
            Dim ringList = New List(Of DatamineRing)
            For Each kvp In parsedRings
                ringList.Add(kvp.Value)
            Next
            Return ringList
        End Function

    End Class
End Namespace
