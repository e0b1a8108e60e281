' Writes ring rows as binary records through the DatamineWriter base, one record per row. Fields
' declares fifteen columns. writeNextRecord writes fifteen Double values in that same order for
' the next row. Position values are multiplied by the scale factor, and the last three columns get
' the same constants for every row. The class is compiled only when the Datamine symbol is not
' defined.
#If Not Datamine Then
Imports calmeZo.Utilities.Strings
Imports System.IO
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry
Namespace UU_IO.Datamine.Writers
    Public Class DatamineRingWriter
        Inherits DatamineWriter


        ''' <summary>
        ''' One input row; each Double property supplies one of the first twelve columns declared in
        ''' Fields.
        ''' </summary>
        Public Class DatamineRingRows
            Public Property XP As Double
            Public Property YP As Double
            Public Property ZP As Double
            Public Property PTN As Double
            Public Property PVALUE As Double
            Public Property RING As Double
            Public Property HOLE As Double
            Public Property AZIMUTH As Double
            Public Property DIP As Double
            Public Property XORIG As Double
            Public Property YORIG As Double
            Public Property ZORIG As Double


        End Class

        ''' <summary>
        ''' Shared cursor over the input rows; it moves forward once per written record.
        ''' </summary>
        Private _rings As IEnumerator(Of DatamineRingRows)

        Protected Overrides ReadOnly Property Fields() As DatamineWriter.DMField()
            Get
                ' Column order here must match the write order in writeNextRecord, because each
                ' record is a bare sequence of Doubles with nothing that names a value.
                Return {New DatamineWriter.DMField(True, "XP", 1, 0, 0),
                        New DatamineWriter.DMField(True, "YP", 2, 0, 0),
                        New DatamineWriter.DMField(True, "ZP", 3, 0, 0),
                        New DatamineWriter.DMField(True, "PTN", 4, 0, 0),
                        New DatamineWriter.DMField(True, "PVALUE", 5, 0, 0),
                        New DatamineWriter.DMField(True, "RING", 6, 0, 0),
                        New DatamineWriter.DMField(True, "HOLE", 7, 0, 0),
                        New DatamineWriter.DMField(True, "AZIMUTH", 8, 0, 0),
                        New DatamineWriter.DMField(True, "DIP", 9, 0, 0),
                        New DatamineWriter.DMField(True, "XORIG", 10, 0, 0),
                        New DatamineWriter.DMField(True, "YORIG", 11, 0, 0),
                        New DatamineWriter.DMField(True, "ZORIG", 12, 0, 0),
                        New DatamineWriter.DMField(True, "IGRADE", 13, 0, 0),
                        New DatamineWriter.DMField(True, "ITIME", 14, 0, 0),
                        New DatamineWriter.DMField(True, "ICLASS", 15, 0, 0)}
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
            ' Each call consumes exactly one row, so the number of calls must equal RecordCount.
            _rings.MoveNext()
            With _rings.Current
                ' Only positions (XP, YP, ZP and the three origin values) are scaled; with scale
                ' 1000, XP = 1.5 is written as 1500.
                writer.Write(_scale * .XP)
                writer.Write(_scale * .YP)
                writer.Write(_scale * .ZP)
                writer.Write(.PTN)
                writer.Write(.PVALUE)
                writer.Write(.RING)
                writer.Write(.HOLE)
                writer.Write(.AZIMUTH)
                writer.Write(.DIP)
                writer.Write(_scale * .XORIG)
                writer.Write(_scale * .YORIG)
                writer.Write(_scale * .ZORIG)
                ' IGRADE, ITIME and ICLASS get these fixed values for every row.
                writer.Write(1.0#)
                writer.Write(1001.0#)
                writer.Write(201.0#)
            End With
        End Sub

        Dim _recordCount As Integer

        Dim _scale As Double = 1.0#

        Public Sub New(ByVal file_name As String, ByVal rings As IEnumerable(Of DatamineRingRows), ByVal scale_factor As Double)
            MyBase.New(file_name)
            _rings = rings.GetEnumerator
            ' The sequence is enumerated twice, once for the cursor and once for Count, so it must
            ' yield the same rows both times.
            _recordCount = rings.Count
            _scale = scale_factor
        End Sub

        Protected Overrides ReadOnly Property RecordCount() As Integer
            Get
                Return _recordCount
            End Get
        End Property
    End Class
End Namespace
#End If
