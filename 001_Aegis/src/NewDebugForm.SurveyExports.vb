' Builds debug exports for the active ring set and a developer test that measures report sizes.
' The load test serializes every developer report into one gzip stream, reads it back in the same
' order as a round-trip check, then compresses each report on its own with ZipHelper and prints
' all sizes in the debug output panel. The ribbon handlers clear the preview panel and pass the
' active scenario's ring set to the export routines. The articulation export writes an XML file of
' reference points and the hole export writes CSV rows for every polyline vertex. With random
' gradation on, both exports move each point through RandomPoint, which shares one lazily created
' Random.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Helpers
Imports UUBase.Common.files
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports CalteNor


Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Created on first use in RandomPoint and shared by all instances, so repeated calls keep
    ''' drawing from one sequence instead of making a new generator each time.
    ''' </summary>
    Private Shared _random As Random


#Region "Load"

    Private Sub TestLinkerMasterArticulationData_Load()

        Dim _debugger As New BasicDebugOutputControl
        panel_preview.Controls.Add(_debugger)



        Dim _sb As New System.Text.StringBuilder
        Dim _model = GetDeveloperTestReports()

        Dim _reports As New List(Of BinaryReport)
        For Each _report In _model
            Dim _binary_report As New BinaryReport(_report)
            ' Sizes are bytes divided by 1,048,576 and rounded to four places, so 3,145,728 bytes
            ' prints as 3.0000 MB. Names are right-aligned in a 30-character column.
            _sb.AppendFormat("{0,30} {1:0.0000} MB", _binary_report.Name, Math.Round(_binary_report.Binary.Length / (1024 * 1024), 4)).AppendLine()
            _reports.Add(_binary_report)
        Next
        Dim _report_all_bytes As Byte()
        Using _ms = New MemoryStream()
            Using _gzip As New GZipStream(_ms, CompressionLevel.Optimal)
                Dim _bw As New BinaryWriter(_gzip)
                ' The stream layout is an Int32 report count followed by each report in list
                ' order. The restore loop below reads in exactly this order, so the two must
                ' change together.
                _bw.Write(_reports.Count)
                For Each _report In _reports
                    ' Each report writes straight to the gzip stream rather than through _bw. This
                    ' comes after the count written by _bw.
                    _report.Write(_gzip, calmeZo.Aegis.Base.Version.MostRecent)
                Next
            End Using
            ' Taken after the GZipStream's Using block has closed it, so the gzip trailer is in
            ' the buffer. MemoryStream.ToArray still works once the stream is closed.
            _report_all_bytes = _ms.ToArray()
        End Using

        _sb.AppendLine("------------------------------------------------------")
        _sb.AppendFormat("TOTAL {0:0.0000} MB", Math.Round(_report_all_bytes.Length / (1024 * 1024), 4)).AppendLine()
        _sb.AppendLine("------------------------------------------------------")

        _sb.AppendLine("")

        _sb.AppendLine("Restore test.")
        _sb.AppendLine("------------------------------------------------------")

        Using _ms = New MemoryStream(_report_all_bytes)
            Using _gzip As New GZipStream(_ms, CompressionMode.Decompress)

                Dim _br As New BinaryReader(_gzip)
                ' The count read here decides how many BinaryReport(stream) constructors run, each
                ' consuming one report from the decompressed stream. A count of zero skips the
                ' loop.
                Dim _number_of_reports = _br.ReadInt32()
                _sb.AppendFormat("Number of reports: {0}", _number_of_reports).AppendLine()

                Dim _i = 0
                Dim _to = _number_of_reports - 1
                While _i <= _to

                    Dim _report As New BinaryReport(_gzip)
                    _sb.AppendFormat("Successfully parsed report {0} Size: {1:0.0000} MB", _report.Name, Math.Round(_report.Binary.Length / (1024 * 1024), 4)).AppendLine()

                    _i += 1
                End While
            End Using
        End Using

        _sb.AppendLine("------------------------------------------------------")

        _sb.AppendLine("------------------------------------------------------")
        _sb.AppendLine("Dynamically compressed reports.")

        For Each _report In _reports

            Dim _report_bytes As Byte() = _report.Binary

            ' This per-report round trip through ZipHelper is separate from the combined gzip
            ' stream above. It shows each report's own compressed size next to its raw size.
            Dim _report_compressed_bytes As Byte() = ZipHelper.Compress(_report.Binary)

            Dim _report_uncompressed_bytes As Byte() = ZipHelper.Decompress(_report_compressed_bytes)


            _sb.AppendFormat("{0} Size: {1:0.0000} MB", _report.Name, Math.Round(_report_bytes.Length / (1024 * 1024), 4)).AppendLine()
            _sb.AppendFormat("{0} Zipped size: {1:0.0000} MB", _report.Name, Math.Round(_report_compressed_bytes.Length / (1024 * 1024), 4)).AppendLine()
            _sb.AppendFormat("{0} Unzipped size: {1:0.0000} MB", _report.Name, Math.Round(_report_uncompressed_bytes.Length / (1024 * 1024), 4)).AppendLine()

            _sb.AppendLine()
        Next


        _debugger.RichTextBox1.Text = _sb.ToString()

        ' Called last, after every BinaryReport has been built from the model and measured.
        _model.DisposeItemsAndClearList()

    End Sub


#End Region

#Region "Ribbon"

    Private Function GetButtonsForSurveyTab() As List(Of ButtonItem)
        Dim _buttonItems As New List(Of ButtonItem)

        ' Every top-level item in this ribbon is registered through qug under this one panel name.
        Const _debug_mainPanel As String = "Debug"

        qug(_debug_mainPanel, quc("Translate D1", AddressOf TranslateMasterD1Forms, False))


        ' Grouped items are built with qud, filled with que entries, and only then passed to qug.
        ' The order of que calls is the order of the entries.
        Dim _button_master_articulation = qud("Master articulation")
        que(_button_master_articulation, "Master articulation", AddressOf HandleMasterArticulationEditing, True)
        que(_button_master_articulation, "Draw", AddressOf DrawMasterArticulations, True)
        que(_button_master_articulation, "Random gradation", AddressOf HandleMasterArticulationRandomGradationEditing, True)
        qug(_debug_mainPanel, _button_master_articulation)


        qug(_debug_mainPanel, quc("Connect to TDB", AddressOf ConnectFromTDB, False))
        qug(_debug_mainPanel, quc("Save To TDB", AddressOf SaveToTDB, False))
        qug(_debug_mainPanel, quc("", AddressOf HandleDebugAction1, False))

        Dim _first_tools_panel = qud("")
        que(_first_tools_panel, "", AddressOf HandleDebugAction2, True)
        que(_first_tools_panel, "", AddressOf HandleDebugAction3, True)
        qug(_debug_mainPanel, _first_tools_panel)

        Dim _second_tools_panel = qud("")
        que(_second_tools_panel, "", AddressOf HandleDebugAction4, False)
        que(_second_tools_panel, "", AddressOf HandleDebugAction5, True)
        que(_second_tools_panel, "", AddressOf HandleDebugAction6, False)
        que(_second_tools_panel, "", AddressOf HandleDebugAction7, False)
        que(_second_tools_panel, "", AddressOf HandleDebugAction8, False)
        que(_second_tools_panel, "", AddressOf HandleDebugAction9, False)
        que(_second_tools_panel, "", AddressOf HandleDebugAction10, True)
        que(_second_tools_panel, "", AddressOf HandleDebugAction11, True)
        qug(_debug_mainPanel, _second_tools_panel)

        Dim _export_panel = qud("")
        que(_export_panel, "")
        que(_export_panel, "", AddressOf ExportArticulation, False)
        que(_export_panel, "", AddressOf ExportHoles, False)
        que(_export_panel, "", AddressOf ExportStation, False)
        que(_export_panel, "")
        que(_export_panel, "", AddressOf ExportArticulationRandomGradation, False)
        que(_export_panel, "", AddressOf ExportHolesRandomGradation, False)
        qug(_debug_mainPanel, _export_panel)

        qug(_debug_mainPanel, quc("", AddressOf HandleDebugAction12, False))
        qug(_debug_mainPanel, quc("", AddressOf HandleDebugAction13, False))

        Return (_buttonItems)
    End Function


    ''' <summary>
    ''' Exports the active ring set's reference points without random gradation.
    ''' ExportArticulationRandomGradation runs the same routine with the flag set.
    ''' </summary>
    Private Sub ExportArticulation(ByVal sender As Object, ByVal e As EventArgs)
        OnRibbonButtonPressed(DirectCast(sender, ButtonItem))
        Me.panel_preview.Controls.Clear()
        ExportMasterArticulation(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)
    End Sub

    Private Sub ExportMasterArticulation(ByVal rings As RingSet, ByVal masterArticulationRandomGradation As Boolean)

        ' A missing or empty ring set returns before the save dialog opens, so the user gets no
        ' prompt and no message.
        If rings Is Nothing OrElse rings.RingCount = 0 Then
            Exit Sub
        End If

        Dim _culture = CultureInfo.InvariantCulture

        Dim _filename = Paths.MakeSafeFilename($"Station_{rings.ID}", "_"c)

        Dim _file_name As String = Common.UserPrompts.SaveFileDialogPrompt(Me, $"Save station {rings.ID} as", $"Articulation file (*{ProjectConstants.Aegis_SurveyHolesFileEntenstion})", _filename)
        ' A cancelled dialog gives an empty name and nothing is written.
        If String.IsNullOrEmpty(_file_name) Then Exit Sub

        Dim _now = Date.UtcNow
        ' The date is taken in UTC and formatted as yyyyMMdd with the invariant culture, so it
        ' never depends on local settings.
        Dim _timestamp As String = _now.ToString("yyyyMMdd", _culture)

        ' Coordinates are written rounded to the nearest 0.001, so 12.34567 becomes 12.346.
        Dim _r As New Rounding(Rounding.RoundingOptions.Nearest, 0.001)

        ' One point element is produced per ring entity, using that entity's Id and
        ' ReferencePoint. The flag picks the randomized or exact point for every entry alike.
        Dim document = <?xml version="1.0" encoding="utf-8"?>
                       <root xmlns="urn:articulation-points">
                           <properties>
                               <date><%= _timestamp %></date>
                               <type>Articulation_Points</type>
                           </properties>
                           <points>
                               <id><%= rings.ID %></id>
                               <%= From _data In rings.RingEntities
                                   Select If(masterArticulationRandomGradation,
                                             GetRandomizedArticulationPoint(_data.Id, _data.ReferencePoint, _r),
                                             GetArticulationPoint(_data.Id, _data.ReferencePoint, _r)) %>
                           </points>
                       </root>

        Using _stream As New FileStream(_file_name, FileMode.Create)
            ' UTF8Encoding(False) writes no byte-order mark. The CSV export uses Encoding.UTF8,
            ' which does write one.
            Dim _writer = New StreamWriter(_stream, New UTF8Encoding(False))
            document.Save(_writer)
        End Using

    End Sub

    Private Function GetArticulationPoint(ByVal id As Integer, ByVal point As Point3, ByVal r As Rounding) As XElement

        Dim root As XElement = <point>
                                   <Id><%= id %></Id>
                                   <X><%= r.RoundToString(point.x, False, CultureInfo.InvariantCulture) %></X>
                                   <Y><%= r.RoundToString(point.y, False, CultureInfo.InvariantCulture) %></Y>
                                   <Z><%= r.RoundToString(point.z, False, CultureInfo.InvariantCulture) %></Z>
                               </point>

        Return root
    End Function

    ''' <summary>
    ''' Only X and Y are moved. Rounding and element layout are shared with GetArticulationPoint.
    ''' </summary>
    Private Function GetRandomizedArticulationPoint(ByVal id As Integer, ByVal point As Point3, ByVal r As Rounding) As XElement

        Dim _point = RandomPoint(point)
        Return GetArticulationPoint(id, _point, r)

    End Function

    Private Function RandomPoint(ByVal point As Point3) As Point3
        If point Is Nothing Then Return Nothing

        If _random Is Nothing Then _random = New Random
        Const _maxRadius1 As Double = 1 'mm
        ' Taking the square root of a uniform value spreads offsets evenly over the disk's area
        ' rather than bunching them near the centre. For example, a draw of 0.25 gives a radius of
        ' 0.5, and a theta draw of 0.5 gives π, which shifts x by -0.5 and leaves y unchanged.
        Dim _y = _maxRadius1 * Math.Sqrt(_random.NextDouble())
        Dim _theta = 2 * Math.PI * _random.NextDouble()
        Dim _x2 = point.x + _y * Math.Cos(_theta)
        Dim _y2 = point.y + _y * Math.Sin(_theta)

        ' Z is copied unchanged, so gradation only moves the point in the horizontal plane.
        Dim _point2 = New Point3(_x2, _y2, point.z)

        Return _point2
    End Function

#End Region



#Region "Surveys"


    Private Sub ExportHoles(ByVal sender As Object, ByVal e As EventArgs)
        OnRibbonButtonPressed(DirectCast(sender, ButtonItem))
        Me.panel_preview.Controls.Clear()
        ExportRingSetHoles(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)
    End Sub

    ''' <summary>
    ''' Writes one CSV row per polyline vertex of every hole in every ring. Ring and hole fields
    ''' repeat on each of a hole's rows. With randomGradation, each vertex is moved on its own by
    ''' RandomPoint.
    ''' </summary>
    Private Sub ExportRingSetHoles(ByVal rings As RingSet, ByVal randomGradation As Boolean)

        If ((rings Is Nothing) OrElse (rings.RingCount = 0)) Then
            Exit Sub
        End If

        Dim _filename = Paths.MakeSafeFilename($"Station_{rings.ID}", "_"c)

        Dim _file_name As String = Common.UserPrompts.SaveFileDialogPrompt(Me, $"Save ringset '{rings.ID}' As", String.Format("articulation file for station (*{0})", ""), _filename)
        If String.IsNullOrEmpty(_file_name) Then Exit Sub

        Dim _now = Date.UtcNow
        Dim _timestamp As String = _now.ToString("yyyyMMdd", CultureInfo.InvariantCulture)

        ' Created with the same settings as the XML export, but this method never uses it when
        ' writing the CSV values.
        Dim _r As New Rounding(Rounding.RoundingOptions.Nearest, 0.001)

        Dim _monobit_line As New StringBuilder
        ' The header's eight column names match the eight placeholders in the row format below.
        _monobit_line.AppendFormat("{0}", "Ring,Hole,X,Y,Z,Radius,Breakthrough,Comments").AppendLine()

        For Each _ring In rings.RingEntities
            For Each _hole In _ring.Ring.Holes
                For Each _point In _hole.Polyline.Points
                    Dim _output_point = If(randomGradation, RandomPoint(_point), _point)
                    ' Comments is quoted when it holds a comma, quote or line break. Numbers
                    ' use the invariant culture, like the XML export.
                    _monobit_line.AppendFormat(CultureInfo.InvariantCulture, "{0},{1},{2},{3},{4},{5},{6},{7}", _ring.Id, _hole.Id, _output_point.x, _output_point.y, _output_point.z, _hole.Radius, _hole.Breakthrough, CsvField(_hole.Comments))
                    _monobit_line.AppendLine()
                Next
            Next
        Next

        ' FileMode.Create replaces any existing file of that name.
        Using _stream As New FileStream(_file_name, FileMode.Create, FileAccess.Write)

            Using _monobit_writer As New StreamWriter(_stream, Encoding.UTF8)
                _monobit_writer.BaseStream.Seek(0, SeekOrigin.End)
                _monobit_writer.Write(_monobit_line.ToString)

                _monobit_writer.Flush()
            End Using
        End Using

        MessageBox.Show(Me, "The file have exported successfully")

    End Sub

    ''' <summary>
    ''' Null becomes an empty field. A value with a comma, quote, CR or LF is wrapped in quotes with
    ''' inner quotes doubled, so He said "hi" becomes "He said ""hi""". Any other value is returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function CsvField(ByVal value As String) As String
        If value Is Nothing Then Return ""
        If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return value
        Return """" & value.Replace("""", """""") & """"
    End Function

    Private Sub ExportStation(ByVal sender As Object, ByVal e As EventArgs)
        OnRibbonButtonPressed(DirectCast(sender, ButtonItem))
        Me.panel_preview.Controls.Clear()
        ' The ring set, this form and _global are passed to StationExport.Export, which handles
        ' this export.
        StationExport.Export(_global.ActiveProject.ActiveScenario.ActiveRingSet, Me, _global)
    End Sub

    Private Sub ExportArticulationRandomGradation(ByVal sender As Object, ByVal e As EventArgs)
        OnRibbonButtonPressed(DirectCast(sender, ButtonItem))
        Me.panel_preview.Controls.Clear()
        ' Runs the articulation export with random gradation on, so each reference point is moved
        ' up to 1 mm in X and Y before it is written.
        ExportMasterArticulation(_global.ActiveProject.ActiveScenario.ActiveRingSet, True)
    End Sub


#End Region


End Class
