' Writes the item's holes as CSV rows to _file_name, replacing any existing file. The header comes
' first, then one row per hole. Each row holds the collar as ORG and the toe as DEST, with every
' field quoted.
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports System.IO
Imports UUBase.Common
Imports UUBase.Common.Core

Public Class ExportHolesToCSV
  Inherits ExportHolesBaseClass

  Public Sub New(item As IExportable, stope_name As String, file_name As String)
    MyBase.New(item, stope_name, file_name)
  End Sub

  Public Overrides Sub Export(is_metric As Boolean, color As Color)
    ' An empty or missing hole list returns before the file is opened, so no file is created or
    ' truncated.
    If _holes Is Nothing OrElse _holes.Count = 0   Then Return
    Using fs As FileStream = New FileStream(_file_name, FileMode.Create, FileAccess.Write)
      Using sw As StreamWriter = New StreamWriter(fs)
        sw.BaseStream.Seek(0, SeekOrigin.End)

        sw.WriteLine("HOLE_ID,STOPE,SECTION,POINT_ID,ORG_X,ORG_Y,ORG_Z,DEST_X,DEST_Y,DEST_Z")
        Dim format_string As String = "{0},{1},{2},{3},{4},{5},{6},{7},{8},{9}"
        For Each h As Hole In _holes
          Dim hole_id As String = h.Id.WrapInQuotes()
          Dim orgx As String = h.Collar.x.ToString().WrapInQuotes()
          Dim orgy As String = h.Collar.y.ToString().WrapInQuotes()
          Dim orgz As String = h.Collar.z.ToString().WrapInQuotes()
          Dim destx As String = h.Toe.x.ToString().WrapInQuotes()
          Dim desty As String = h.Toe.y.ToString().WrapInQuotes()
          Dim destz As String = h.Toe.z.ToString().WrapInQuotes()
          ' The three fields stay empty unless the hole's Tag is a three-string tuple, and they
          ' are written as empty quoted fields.
          Dim section As String = String.Empty
          Dim point_id As String = String.Empty
          Dim stope As String = String.Empty
          If h.Tag IsNot Nothing And TypeOf (h.Tag) Is Tuple(Of String, String, String) Then
            Dim t As Tuple(Of String, String, String) = DirectCast(h.Tag, Tuple(Of String, String, String))
            ' The tuple's order (section, point id, stope) differs from the column order, which
            ' puts stope before section.
            section = t.Item1
            point_id = t.Item2
            stope = t.Item3
          End If
          ' Ten placeholders match the ten header columns: the id, stope, section and point id,
          ' then collar x, y, z and toe x, y, z.
          sw.WriteLine(String.Format(format_string, hole_id, stope.WrapInQuotes(), section.WrapInQuotes(), point_id.WrapInQuotes(), orgx, orgy, orgz, destx, desty, destz))
        Next
        sw.Flush()
      End Using
    End Using
  End Sub
End Class
