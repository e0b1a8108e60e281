' Base for exporting ring outlines. It holds the selected rings, the outline overlay settings that
' shape each outline, and the target file. GetExporter returns the CSV subclass only when the file
' name ends with the delimited-file extension. It returns Nothing for a Nothing ring list, an
' empty name or any other extension.
Imports UU_IO.DXF
Imports UU_IO.Datamine.Writers
Public MustInherit Class ExportRingOutlinesBaseClass
    Protected SelectedRings As List(Of RingEntity)
    Protected RingOutlineSettings As RingOutlineOverlayDisplaySettings
    Protected FileName As String

    Public MustOverride Sub Export(is_metric As Boolean)

    Public Sub New(selected_rings As List(Of RingEntity), display_settings As RingOutlineOverlayDisplaySettings, file_name As String)
        SelectedRings = selected_rings
        RingOutlineSettings = display_settings
        FileName = file_name
    End Sub

    Public Shared Function GetExporter(selected_rings As List(Of RingEntity), display_settings As RingOutlineOverlayDisplaySettings, file_name As String) As ExportRingOutlinesBaseClass
        ' An empty ring list still gets an exporter, and its Export then writes nothing.
        If selected_rings Is Nothing Then
            Return Nothing
        End If

        If String.IsNullOrEmpty(file_name) Then
            Return Nothing
        End If

        If String.IsNullOrEmpty(file_name) Then
            Return Nothing
        End If

        If file_name.EndsWith(ProjectConstants.DelimitedFileExtension) Then
            Return New ExportRingOutlinesToCSV(selected_rings, display_settings, file_name)
        Else
            Return Nothing
        End If
    End Function
End Class
