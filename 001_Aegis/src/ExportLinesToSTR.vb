' Writes a list of CAD line paths to a Surpac string file. Export builds a single
' SurpacStringDocument. It numbers the paths as strings from 1 and takes each path's ring and
' stope names from a string dictionary held in its Tag. It then writes the whole document text to
' the file in one call. Units are handled only through the document's scale factor, which is set
' when the document is created.
Imports UU_CAD
Imports UU_IO.Surpac
Imports Microsoft.VisualBasic

Public Class ExportLinesToSTR
    Inherits ExportLinesBaseClass

    Public Sub New(lines As List(Of CADLinearPath), file_name As String)
        MyBase.New(lines, file_name)
    End Sub

Private Function CreateResultsClass(nme As String, metric As Boolean) As SurpacStringDocument
        ' Metric keeps a factor of 1; otherwise the factor is Length.Convert of 1 from Meters to
        ' Feet.
        Return New SurpacStringDocument(nme) With {.ScaleFactor = If(metric, 1, UUBase.Common.Math.Units.Length.Convert(1, UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet))}
    End Function

    Private Sub WriteResultsClass(file_name As String, results As SurpacStringDocument)
        Dim writer As IO.StreamWriter
        If Not String.IsNullOrEmpty(file_name) AndAlso results IsNot Nothing Then
            ' FileMode.Create replaces any existing file. Nothing is written when the name is
            ' empty or the document is Nothing.
            writer = New IO.StreamWriter(IO.File.Open(file_name, IO.FileMode.Create, IO.FileAccess.Write))
            Using writer
                writer.Write(results.ConstructDocument)
                writer.Flush()
            End Using
        End If
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        If _Lines IsNot Nothing AndAlso _Lines.Count Then
            Dim output = CreateResultsClass(String.Empty, is_metric)
            ' A clone is used because StringNumber is rewritten on this option for every line,
            ' which leaves the shared Holes option unchanged.
            Dim record_option As SurpacStringRecordOption = AvailableSurpacStringRecordOptions.Load.Holes.Clone
            Dim line_number = 1
            For Each ln In Me._Lines
                record_option.StringNumber = line_number
                Dim weight As String = String.Empty
                Dim description As String = String.Empty
                If ln.Tag IsNot Nothing And TypeOf ln.Tag Is Dictionary(Of String, String) Then
                    Dim ring_dict = DirectCast(ln.Tag, Dictionary(Of String, String))
                    If ring_dict.ContainsKey(ExportLinesBaseClass.RING_NAME) Then
                        ' The ring name is passed in the weight slot and the stope name as the
                        ' description. Each stays empty when its key is missing or the Tag is not
                        ' a string dictionary.
                        weight = ring_dict(ExportLinesBaseClass.RING_NAME)
                    End If
                    If ring_dict.ContainsKey(ExportLinesBaseClass.STOPE_NAME) Then
                        description = ring_dict(ExportLinesBaseClass.STOPE_NAME)
                    End If
                End If
                output.AddLine(ln.points, record_option, description, weight, String.Empty, String.Empty)

                line_number += 1
            Next
            WriteResultsClass(_file_name, output)
        End If
    End Sub


End Class
