' Writes the points to a Datamine file through DataminePointWithAttributesWriter. It passes the
' writer a width for each attribute column, found from the longest value, and a single length
' scale factor.
Imports UU_IO
Imports UU_IO.Datamine.Writers
Public Class ExportPointsToDM
    Inherits ExportPointsBaseClass

    Public Sub New(points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), file_name As String)
        MyBase.New(points, file_name)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        If Me._points IsNot Nothing AndAlso Me._points.Count Then
            ' Only these four keys can become columns. Each starts at -1 and grows to the longest
            ' value seen, so TEXT values "A" and "BCD" give TEXT a width of 3.
            Dim max_dict = New Dictionary(Of String, Integer)() From {
                {"TEXT", -1},
                {"STOPE", -1},
                {"RING", -1},
                {"COLOR", -1}
            }
            For Each pt In _points
                Dim attributes = pt.Item2
                For Each entry In attributes
                    If max_dict.ContainsKey(entry.Key) Then
                        If max_dict(entry.Key) < entry.Value.Length Then
                            max_dict(entry.Key) = entry.Value.Length
                        End If
                    End If
                Next
            Next
            Dim key_list = New List(Of String)
            For Each entry In max_dict
                ' A key that never appears keeps -1, and one whose values are all empty stays at
                ' -1, so both are dropped and no empty column is written.
                If entry.Value <= 0 Then
                    key_list.Add(entry.Key)
                End If
            Next
            ' Keys are removed in a second pass because changing a Dictionary while enumerating it
            ' throws.
            For Each key In key_list
                max_dict.Remove(key)
            Next
            ' The factor is 1 for metric; otherwise it is the feet value of one metre.
            Dim conv_value = If(is_metric, 1, UUBase.Common.Math.Units.Length.Convert(1, UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet))
            Dim writer = New DataminePointWithAttributesWriter(_file_name, _points, max_dict, conv_value)
            writer.write()
        End If
    End Sub

End Class
