' Builds one marker per ring of an item and writes the markers to a file whose kind follows the
' file name: Datamine, Surpac string, DXF or delimited text. GetExporter chooses the writer, the
' base constructor builds the markers from the item's rings, and Export on the chosen writer
' writes them out, scaling metres to feet when is_metric is False.
Imports calmeZo.Aegis
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UU_IO.Surpac

Partial Public MustInherit Class ExportRingMarkersBaseClass
    Protected _rings As List(Of RingEntity)
    Protected _RingMarkers As List(Of RingMarker)

    ''' <summary>The markers of the item's rings.</summary>
    Protected Sub New(item As IExportable)
        _rings = item.GetRings()
        ' Every ring returned becomes a marker in the same order; unlike the laser-line exporter,
        ' no entries are filtered out here.
        _RingMarkers = _rings.Select(Function(r) New RingMarker(r)).ToList()
    End Sub


    Public MustOverride Sub Export(is_metric As Boolean)

    ''' <summary>
    ''' Endings are checked in this order, case-sensitively; a null item, an empty name or a name
    ''' matching none of them gives Nothing.
    ''' </summary>
    Public Shared Function GetExporter(item As IExportable, file_name As String) As ExportRingMarkersBaseClass
        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then Return Nothing
        If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then

            Return New ExportRingMarkersToDM(item, file_name)
        ElseIf file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Return New ExportRingMarkersToSTR(item, file_name)
        ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportRingMarkersToDXF(item, file_name, True)
        ElseIf file_name.EndsWith(ProjectConstants.DelimitedFileExtension) Then
            Return New ExportRingMarkersToCSV(item, file_name)
        Else
            Return Nothing
        End If
    End Function
End Class
Partial Public Class ExportRingMarkersToDM
    Inherits ExportRingMarkersBaseClass
    Const DATAMINE_COLUMN_RING = "RING"
    Const DATAMINE_COLUMN_AZIMUTH = "AZIMUTH"


    ''' <summary>
    ''' The target file; this base class keeps no file name of its own.
    ''' </summary>
    Private _output_file As String

    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item)
        _output_file = file_name
    End Sub


    ''' <summary>
    ''' Gives the same layout as the laser-line Datamine writer, but from the plain ring markers.
    ''' Each marker with a line becomes one string carrying its ring name and its azimuth rounded to
    ''' the thousandth. Column widths come from the longest texts over all markers, and nothing is
    ''' written when there are no markers.
    ''' </summary>
    Public Overrides Sub Export(is_metric As Boolean)

        Dim max_ring_name_width As Integer = 0
        Dim max_ring_azimuth_width As Integer = 0

        Dim rounder As Rounding = Rounding.GetRoundingToNearestThousandth()
        Dim DMStrings As New List(Of Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String)))
        If Me._RingMarkers Is Nothing OrElse Me._RingMarkers.Count = 0 Then Exit Sub
        For Each mark_temp As RingMarker In Me._RingMarkers

            Dim mun_ring_azimuth = rounder.Round(mark_temp.RingAzimuth)

            Dim dict As Dictionary(Of String, String) = New Dictionary(Of String, String) From
                    {
                        {DATAMINE_COLUMN_RING, (CStr(mark_temp.RingName))},
                        {DATAMINE_COLUMN_AZIMUTH, mun_ring_azimuth.ToString()}
                    }

            max_ring_name_width = Math.Max(max_ring_name_width, mark_temp.RingName.Length)
            max_ring_azimuth_width = Math.Max(max_ring_azimuth_width, mun_ring_azimuth.ToString().Length)

            If Not mark_temp.MarkerLine Is Nothing Then
                Dim tpl As Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String)) = _
                    New Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String))(mark_temp.MarkerLine, dict)
                DMStrings.Add(tpl)
            End If

        Next
        Dim attribute_widths = New Dictionary(Of String, Integer) From {
            {DATAMINE_COLUMN_RING, max_ring_name_width},
            {DATAMINE_COLUMN_AZIMUTH, max_ring_azimuth_width}}
        ' The scale factor is 1 for metric output, otherwise the number of feet in one metre.
        Dim dm As New DatamineStringsWithAttributesWriter(_output_file, DMStrings, attribute_widths, attribute_widths.Keys.ToList(), If(is_metric, 1, Units.Length.Convert(1, Units.Length.Unit.m, Units.Length.Unit.ft)))
        dm.write()

    End Sub
End Class
