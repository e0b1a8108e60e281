' Writes an item's reference lines to a Surpac string file. GetExporter returns the Surpac writer
' only when the file name ends in the string-file extension. Its constructor reads the item's
' reference lines once. Export then builds a string document from them and writes its text to the
' file, either in metres or scaled to feet.
Imports calmeZo.Aegis
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UU_IO.Surpac
Imports System.IO

Partial Public MustInherit Class ExportReferenceLineBaseClass
    Protected _ReferenceLines As List(Of AegisPath)
    Protected _file_name As String

    ''' <summary>The exporter of the item's reference lines to the file.</summary>
    Protected Sub New(item As IExportable, file_name As String)
        _ReferenceLines = item.GetReferenceLines()
        _file_name = file_name
    End Sub


    Public MustOverride Sub Export(is_metric As Boolean)

    ''' <summary>
    ''' Names that do not end in the Surpac extension, compared case-sensitively, give Nothing, as
    ''' do a null item or an empty name.
    ''' </summary>
    Public Shared Function GetExporter(item As IExportable, file_name As String) As ExportReferenceLineBaseClass

        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then Return Nothing

        If file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Return New ExportReferenceLineToSTR(item, file_name)
        Else
            Return Nothing
        End If
    End Function
End Class
Public Class ExportReferenceLineToSTR
    Inherits ExportReferenceLineBaseClass
    Const SURPAC_STRING_LASER_CODE = "REFERENCE LINE"
    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item, file_name)
    End Sub
    Public Overrides Sub Export(is_metric As Boolean)
        Dim doc As SurpacStringDocument = Nothing

        doc = ConstructSTRDocument(Me._ReferenceLines, is_metric)

        ' Write the STR file'
        If doc Is Nothing OrElse String.IsNullOrEmpty(_file_name) Then Exit Sub
        Using sw As StreamWriter = New StreamWriter(System.IO.File.Open(_file_name, FileMode.Create, FileAccess.Write))
            sw.Write(doc.ConstructDocument())
            sw.Flush()
        End Using
    End Sub

    Private Function StringDocument(description As String, is_metric As Boolean) As SurpacStringDocument
        Dim doc As SurpacStringDocument = New SurpacStringDocument(description)
        doc.ScaleFactor = If(is_metric, 1, Length.Convert(1, Length.Unit.m, Length.Unit.ft))
        Return doc
    End Function
    Private Function ConstructSTRDocument(laser_lines As List(Of AegisPath), is_metric As Boolean) As SurpacStringDocument
        If laser_lines Is Nothing OrElse laser_lines.Count = 0 Then Return Nothing

        Dim doc As SurpacStringDocument = StringDocument(SURPAC_STRING_LASER_CODE, is_metric)
        Dim aegis_options = AvailableSurpacStringRecordOptions.Load()
        ' The reference-line record option is taken from the options loaded on each call.
        Dim [option] As SurpacStringRecordOption = aegis_options.ReferenceLine

        For Each laser_line As AegisPath In laser_lines
            ' Each path is added as it is, with no check of its points; its Tag text fills the
            ' first text field and the other three are empty.
            doc.AddLine(laser_line.points, [option], laser_line.Tag.ToString, String.Empty, String.Empty, String.Empty)
        Next
        Return doc
    End Function
End Class
