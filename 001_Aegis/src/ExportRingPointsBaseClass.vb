Partial Public MustInherit Class ExportRingPointsBaseClass
    ''' <summary>
    ''' The rings to be exported.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _rings As List(Of RingEntity)
    ''' <summary>
    ''' The ring markers to be exported
    ''' </summary>
    ''' <remarks></remarks>
    Protected _RingMarkers As List(Of RingMarker)
    ''' <summary>
    ''' The laser lines to be exported.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _LaserLines As List(Of RingLaserLineMarker)
    ''' <summary>
    ''' The ring markers stored by their Stope name where the key is the Stope name
    ''' </summary>
    ''' <remarks></remarks>
    Protected _Stopes_RingMarkers As Dictionary(Of String, List(Of RingMarker))
    ''' <summary>
    ''' The LaserLines stored by their Stope name where the key is the Stope name
    ''' </summary>
    ''' <remarks></remarks>
    Protected _Stopes_LaserLines As Dictionary(Of String, List(Of RingLaserLineMarker))
    ''' <summary>
    ''' The Name of the file that the points will be exported to.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _file_name As String

    ''' <summary>
    ''' The item's rings, their markers and their laser lines (laser_offset along the ring's
    ''' level normal, as the laser-line export makes them), also grouped by stope name.
    ''' </summary>
    Protected Sub New(item As IExportable, laser_offset As Double, file_name As String)
        _file_name = file_name
        _rings = If(item?.GetRings(), New List(Of RingEntity))
        _RingMarkers = New List(Of RingMarker)
        _LaserLines = New List(Of RingLaserLineMarker)
        For Each re In _rings
            If re Is Nothing OrElse re.Ring Is Nothing Then Continue For
            _RingMarkers.Add(New RingMarker(re))
            Dim laser = ExportLaserLineMarkersBaseClass.CreateLaserLine(re, laser_offset, 0, False, 0)
            If laser IsNot Nothing Then _LaserLines.Add(laser)
        Next
        _Stopes_RingMarkers = ConvertListToDictionary(_RingMarkers)
        _Stopes_LaserLines = ConvertListToDictionary(_LaserLines)
    End Sub

    ''' <summary>
    ''' Writes the gathered rings, markers and laser lines to _file_name, in metric or imperial
    ''' units as is_metric selects.
    ''' </summary>
    Public MustOverride Sub Export(ByVal is_metric As Boolean)

    ''' <summary>
    ''' Chooses the exporter from the file extension. Only Surpac string files are handled. A null
    ''' item, an empty name or any other extension gives Nothing. String.EndsWith(String) compares
    ''' case-sensitively, so the extension's letter case must match.
    ''' </summary>
    Public Shared Function GetExporter(ByVal item As IExportable, _
                                 ByVal file_name As String, ByVal laser_offset As Double) As ExportRingPointsBaseClass

        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then
            Return Nothing
        ElseIf file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Return New ExportRingPointsToSTR(item, file_name, laser_offset)
        Else
            Return Nothing
        End If

    End Function

#Region "Utility"
    ''' <summary>
    ''' Groups markers by StopeName and keeps their input order within each stope. For example,
    ''' markers A1, B1, A2 give A → [A1, A2] and B → [B1]. A null or empty list gives an empty
    ''' dictionary. StopeName must not be Nothing, because Dictionary keys cannot be null.
    ''' </summary>
    Private Function ConvertListToDictionary(Of KT As RingMarker)(ByVal collection As List(Of KT)) As Dictionary(Of String, List(Of KT))

        If (collection Is Nothing OrElse collection.Count = 0) Then Return New Dictionary(Of String, List(Of KT))

        Dim result As New Dictionary(Of String, List(Of KT))

        For Each marker As KT In collection

            If result.ContainsKey(marker.StopeName) Then
                result(marker.StopeName).Add(marker)
            Else
                result.Add(marker.StopeName, New List(Of KT)(New KT() {marker}))
            End If
        Next

        Return result

    End Function
#End Region

End Class
