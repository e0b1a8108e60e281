Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Colors
Imports calmeZo.Utilities.Helpers
Imports UU_CAD
Imports UU_IO.Datamine.Writers
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UU_IO.Surpac.Writers
Imports UUBase.Common.files
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

''' <summary>
'''     Form to export a collection of line features
''' </summary>
''' <remarks></remarks>
Public Class ExportLinesForm
    Private Const PolylineFile As String = "AegisExportPolylineFile"
    Private Const PolylineFileSaveFilter As String = "AegisExportPolylineFile-SaveFilter"
    Private Const ExportPathKey As String = "ExportLineForm - Default Export Path"

    Private _polylines As IEnumerable(Of CADLinearPath)
    Private _fileFullName As String

    ''' <summary>
    '''     Custom constructor for a polyline export form
    ''' </summary>
    ''' <param name="polys">The collection of line features to export</param>
    ''' <remarks></remarks>
    Public Sub New(polys As IEnumerable(Of CADLinearPath))
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _polylines = polys
    End Sub

    ''' <summary>The export form of the project's line features, under the program's settings.</summary>
    Public Sub New(globalSettings As GlobalSettings, polys As IEnumerable(Of CADLinearPath))
        MyBase.New(globalSettings)
        InitializeComponent()
        _polylines = polys
    End Sub

    Private Sub FileSelectionRequested(ByVal sender As Object, ByVal e As EventArgs)
        ShowFileSelection()
    End Sub

    ''' <summary>
    ''' If DoExport throws, Close is skipped and the form stays open. With no file chosen, DoExport
    ''' does nothing and the form still closes.
    ''' </summary>
    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        DoExport()
        Close()
    End Sub

    Private Sub abortButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles abortButton.Click
        Close()
    End Sub

    Private Sub chooseFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chooseFileButton.Click
        ShowFileSelection()
    End Sub

    ''' <summary>
    ''' Refreshes the <see cref="fileNameStromaTextbox"/> with the current value of <see cref="_fileFullName"/>.
    ''' </summary>
    Private Sub RefreshFileNameText()
        fileNameStromaTextbox.Text = _fileFullName
    End Sub

    ''' <summary>
    ''' Opens a file selection dialog to allow the user to specify the filename and path of the export file.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetFileSelection(title As String, defaultFileName As String, defaultPath As String) As String
        Dim fileName As String

        ' The filter order fixes the FilterIndex values: 1 is Datamine, 2 is Surpac and 3 is DXF.
        Dim dlg = Common.UserPrompts.SaveFileDialogObject(Me, String.Format(My.Resources.UI_Strings.str_Export_to_file, title),
                                                    String.Format("Datamine (*{0})|*{0}|Surpac String (*{1})|*{1}|DXF (*{2})|*{2}", ProjectConstants.Mesh_DatamineFileExtension,
                                                                  ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension),
                                                    defaultFileName, defaultPath)

        'The filter index chosen last time selects the export format.
        Dim FileTypeIndex = DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, PolylineFileSaveFilter, 1)

        ' FilterIndex is 1-based, so the fallback of 1 preselects Datamine.
        dlg.FilterIndex = FileTypeIndex  'Start off with the up-to-the-minute filter index

        ' The filter index is stored only on OK. Cancel returns an empty name, which
        ' ShowFileSelection treats as no selection.
        If( dlg.ShowDialog(Parent) = DialogResult.OK ) Then
            _global.StringMap(PolylineFileSaveFilter) = dlg.FilterIndex.ToString(CultureInfo.InvariantCulture)

            fileName = dlg.FileName
        Else
            fileName = String.Empty
        End If

        Return fileName
    End Function

    Private Function GetDefaultExportFileName(exportTitle As String, metric As Boolean) As String
        Return Paths.MakeSafeFilename(String.Format("{0}_{1}", exportTitle, If(metric, My.Resources.UI_Strings.str_metric1, My.Resources.UI_Strings.str_imperial1)), "_"c)
    End Function

    ''' <summary>
    ''' Allows the user to spec a file for export
    ''' </summary>
    Private Sub ShowFileSelection()

        Dim useMetric As Boolean

        ' The suggested file name follows the project's unit setting, not the metric and imperial
        ' buttons.
        useMetric = _global.ActiveProject.Metric

        Dim basefilename = GetDefaultExportFileName(My.Resources.UI_Strings.str_Export_Lines, useMetric)
        ' When no folder has been remembered, an empty path is passed as the default.
        Dim exportPath = DictionaryHelpers.RetrieveValueFromDictionary(Of String)(_global.StringMap, ExportPathKey, String.Empty)
        Dim filename = GetFileSelection(My.Resources.UI_Strings.str_Select_Export_File_Name, basefilename, exportPath)

        If( Not String.IsNullOrEmpty(filename) ) Then
            _fileFullName = filename

            RefreshFileNameText()
            'with each new file selection, we remember the path so we can display the same
            '  default path on next launch.
            _global.StringMap(ExportPathKey) = Path.GetDirectoryName(filename)
        End If
    End Sub

    Private Sub DoExport()
        If (Not String.IsNullOrEmpty(_fileFullName)) Then

            ' The format is taken from the file extension, not the filter index. Only the
            ' line-list test below ignores case.
            If (_fileFullName.EndsWith(ProjectConstants.Mesh_DatamineFileExtension)) Then

                'Datamine format
                Dim dmWriter = New DatamineStringWriter(_fileFullName, _polylines,
                                                        If(metricRadioButton.Checked, 1, _
                                                           Length.Convert(1, Length.Unit.Metres, Length.Unit.Feet)))
                ' In imperial mode the factor is Length.Convert(1, Metres, Feet), about 3.28, so
                ' 10 m is written as about 32.8.
                dmWriter.write()
                'Remember the full name of the file as the default for our next export.
                _global.StringMap(PolylineFile) = _fileFullName

            ElseIf (_fileFullName.EndsWith(ProjectConstants.Surpac_STRFileExtension)) Then

                'STR format
                Dim fs = New List(Of StringFileWriter.StringContainer)

                For Each poly As CADLinearPath In _polylines
                    ' Each line is wrapped in its own container in enumeration order, so string
                    ' order follows the input order.
                    fs.Add(New StringFileWriter.StringContainer(poly))
                Next

                Dim strWriter As StringFileWriter
                strWriter = New StringFileWriter(_fileFullName, fs, _
                                                 If(metricRadioButton.Checked, 1, _
                                                    Length.Convert(1, Length.Unit.Metres, Length.Unit.Feet)))
                strWriter.write()

                'Remember the full name of the file as the default for our next export.
                _global.StringMap(PolylineFile) = _fileFullName

            ElseIf (_fileFullName.EndsWith(ProjectConstants.Mesh_DXFFileExtension)) Then

                'simple DXF format - just the polylines
                Dim polylines = SuperPolylineListing(My.Resources.UI_Strings.str_Exported_Lines_from_Aegis, _polylines.ToList)
                ' In metric mode no converter is passed, so coordinates go out unchanged.
                Dim dxfDoc = New DXFDocument(If(metricRadioButton.Checked, Nothing, _
                                                New LengthConverter(Length.Unit.Metres, Length.Unit.Feet)))
                dxfDoc.Write(_fileFullName, polylines)

            ElseIf (_fileFullName.EndsWith(ProjectConstants.Mesh_LineExtension, StringComparison.InvariantCultureIgnoreCase)) Then

                'Simple, tab-delimited coordinate list which is a lot like a Datamine file.

                Using fs = New FileStream(_fileFullName, FileMode.Create, FileAccess.Write)
                    ' FileMode.Create truncates an existing file, so the output holds only this
                    ' export.
                    Using sw = New StreamWriter(fs)

                        sw.BaseStream.Seek(0, SeekOrigin.End)
                        sw.WriteLine(ProjectConstants.Mesh_LineHeader)

                        For Each pline In _polylines
                            ' Null entries are skipped in this format only.
                            If pline IsNot Nothing Then

                                ' Lines that are not an AegisPath all share this fallback id.
                                Dim id As String = My.Resources.UI_Strings.String1147
                                If TypeOf (pline) Is AegisPath Then
                                    id = DirectCast(pline, AegisPath).Id
                                End If

                                ' The point index restarts at 0 for each line, so id plus index
                                ' identifies a point.
                                Dim i As Integer = 0
                                For Each pnt In pline.points
                                    ' Mesh_LineFormat receives id, point index, x, y and z as
                                    ' arguments 0 to 4, formatted with the current culture.
                                    sw.WriteLine(String.Format(ProjectConstants.Mesh_LineFormat, id, i, pnt.x, pnt.y, pnt.z))
                                    i += 1
                                Next
                            End If
                        Next
                        sw.Flush()
                    End Using
                End Using
            End If
        End If
    End Sub

    Private Function DXFPolylineListing(name As String, linePath As CADLinearPath) As UU_IO.DXF.Geometry.Polyline
        Dim newPoints As New List(Of Point3D)

        For Each pnt In linePath.points
            newPoints.Add(New Point3D(pnt.x, pnt.y, pnt.z, ""))
        Next

        Dim dxfPolyline As New UU_IO.DXF.Geometry.Polyline(name, newPoints, False)

        Dim paletteMap As New DXFColorPaletteMap
        ' The line colour is mapped to the nearest palette index, so exact colours are not kept.
        dxfPolyline.DXFColorCode = paletteMap.GetNearestIndex(linePath.color)

        Return dxfPolyline
    End Function

    Private Function SuperPolylineListing(name As String, polylines As List(Of CADLinearPath)) As List(Of UU_IO.DXF.Geometry.Polyline)
        Dim polyListing As New List(Of UU_IO.DXF.Geometry.Polyline)

        For Each linePath In polylines
            ' Every polyline gets the same name.
            polyListing.Add(DXFPolylineListing(name, linePath))
        Next

        Return polyListing
    End Function

    Private Sub ExportLinesForm_HelpButtonClicked( _
                                              ByVal sender As Object, ByVal e As CancelEventArgs) _
                                               Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPORT_POLYLINES_WINDOW)
    End Sub
End Class
