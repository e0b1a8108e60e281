' Exports holes to a Datamine strings file. Each hole becomes a CAD path carrying RING and HOLE
' attributes. The longest ring name and the longest hole name are tracked across all holes and
' passed to the writer, along with the attribute keys and a unit scale.
Imports calmeZo.Utilities
Imports System.IO
Imports UUBase.Common.Math.Units

Public Class ExportHolesToDM
  Inherits ExportHolesBaseClass

  Public Sub New(item As IExportable, stope_name As String, file_name As String)
    MyBase.New(item, stope_name, file_name)
  End Sub

  Private Const _ring_attrib As String = "RING"
  Private Const _hole_attrib As String = "HOLE"
  Public Overrides Sub Export(is_metric As Boolean, color As Color)
    If _holes Is Nothing OrElse _holes.Count = 0 Then Return

    Dim max_ring_name_length As Integer = 0
    Dim max_hole_name_length As Integer = 0
    Dim holes As List(Of System.Tuple(Of UUBase.Common.Math.Geometry.PiecewiseLinearPath3, Dictionary(Of String, String))) = New List(Of System.Tuple(Of UUBase.Common.Math.Geometry.PiecewiseLinearPath3, Dictionary(Of String, String)))
    For Each h As UUBase.Common.Core.Hole In _holes
      ' A hole with no ring gets the resource placeholder as its ring name, and that placeholder
      ' also counts toward the ring-name maximum.
      Dim ring_name As String = If(h.Ring IsNot Nothing, h.Ring.Id, My.Resources.UI_Strings.str_empty_ring)
      Dim hole_name As String = h.Id
      Dim path As UU_CAD.CADLinearPath = ConvertHoleToCADLinearPath(h, color)
      Dim attributes As Dictionary(Of String, String) = New Dictionary(Of String, String)() From {
        {_ring_attrib, ring_name},
        {_hole_attrib.ToUpper(), hole_name}
      }
      ' Running maximums, e.g. ring names "R1" and "R12" give 3, which is passed as that
      ' attribute's length.
      max_ring_name_length = Math.Max(max_ring_name_length, ring_name.Length)
      max_hole_name_length = Math.Max(max_hole_name_length, hole_name.Length)
      Dim t As System.Tuple(Of UUBase.Common.Math.Geometry.PiecewiseLinearPath3, Dictionary(Of String, String)) = New System.Tuple(Of UUBase.Common.Math.Geometry.PiecewiseLinearPath3, Dictionary(Of String, String))(path, attributes)
      holes.Add(t)
    Next

    ' The keys match the attribute keys, and the writer is given this key list as the attribute
    ' order.
    Dim max_name_lengths As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)() From {
      {_ring_attrib, max_ring_name_length},
      {_hole_attrib, max_hole_name_length}
    }

    ' The scale is 1 for metric; otherwise it is the number of feet in one meter.
    Dim dm As UU_IO.Datamine.Writers.DatamineWriter = New UU_IO.Datamine.Writers.DatamineStringsWithAttributesWriter(_file_name, holes, max_name_lengths, max_name_lengths.Keys.ToList(), If(is_metric, 1, Length.Convert(1, Length.Unit.m, Length.Unit.ft)))
    dm.write()
  End Sub
End Class
