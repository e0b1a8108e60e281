' Exports holes as a Surpac string file. One document is built using the Holes record option from
' the loaded settings. Each hole's points are added with its stope, ring, id, diameter and delay
' times, and each gets its own string number. The finished text then replaces _file_name.
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UU_IO.Surpac
Imports System.IO

Public Class ExportHolesToSTR
  Inherits ExportHolesBaseClass
  Private Const _hole_record_type As String = "HOLE"

  Public Sub New(item As IExportable, stope_name As String, file_name As String)
    MyBase.New(item, stope_name, file_name)
  End Sub

  ''' <summary>
  ''' The Boolean is the metric flag: it gives scale 1 when true, and the meters-to-feet factor
  ''' otherwise.
  ''' </summary>
  Private Function GetSurpacStringDocument(file_name As String, scale_factor As Boolean) As SurpacStringDocument
    Return New SurpacStringDocument(file_name) With {.ScaleFactor = If(scale_factor, 1, Length.Convert(1, Length.Unit.m, Length.Unit.ft))}
  End Function

  Private Sub WriteToFile(file_name As String, surpac_doc As SurpacStringDocument)
    If Not String.IsNullOrEmpty(file_name) AndAlso surpac_doc IsNot Nothing Then
      Using sw = New System.IO.StreamWriter(System.IO.File.Open(file_name, FileMode.Create, FileAccess.Write))
        sw.Write(surpac_doc.ConstructDocument())
        sw.Flush()
      End Using
    End If
  End Sub

  Public Overrides Sub Export(is_metric As Boolean, color As Color)
    If _holes IsNot Nothing AndAlso _holes.Count <> 0 Then
      ' The record-type constant is passed as the document's name; the output path is used only in
      ' WriteToFile.
      Dim surpac_doc As SurpacStringDocument = GetSurpacStringDocument(_hole_record_type, is_metric)
      Dim config As SurpacStringRecordOption = AvailableSurpacStringRecordOptions.Load().Holes.Clone()
      Dim code As Integer = config.StringNumber
      Dim cntr As Integer = 1
      For Each c As Hole In _holes
        ' The string number is the configured base plus ExtractEndingNumber on the hole id, which
        ' is also given the 1-based position counter.
        config.StringNumber = code + c.Id.ExtractEndingNumber(cntr)
        ' Diameter is twice the radius in meters, given in mm, e.g. radius 0.0445 m gives 89 mm,
        ' or about 3.5 inches when not metric.
        Dim dia As Double = Length.Convert(2 * c.Radius, Length.Unit.m, Length.Unit.mm)
        If Not is_metric Then dia = Length.Convert(dia, Length.Unit.mm, Length.Unit.inch)

        ' The hole's delay times are joined into one field with ';' as separator.
        Dim delay_str As String = c.GetDelayTimesString(True, ";"c)
        surpac_doc.AddLine(c.Polyline.Points, config, Me.StopeName, c.Ring.Id, c.Id, dia.ToString(), delay_str, Nothing, Nothing)
        cntr += 1
      Next
      WriteToFile(_file_name, surpac_doc)
    End If
  End Sub
End Class
