' Writes report content to disk and builds red error markers for report items. ExportTableData
' wraps report.Clone() in a ReportPrintDocument with the project, scenario, ring set and blast
' assigned, then runs ExportDelimited on that document's Report, which writes each data-bearing
' TableItem to its own CSV. ExportHoleTableAndRingViewData follows the same pattern into
' ExportHoleTableAndRingViewsDelimited. That method walks the pages, saves a JPEG of each page's
' ring view through ExportRingViewToFileImage, and collects hole table rows tagged with that image
' name through CaptureHoleTableAsCsv. It then appends all the rows to one CSV file.
' CreateErrorTextItem, DrawError and DrawErrorWithMessage produce red placeholders for items that
' cannot be shown.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports DevComponents.Charts
Imports UUBase.Common.files
Imports UUBase.Utilities.ExtensionMethods
Imports calmeZo.Utilities.Strings
Imports calmeZo.Utilities.Extensions.SystemGraphics
Public Module ReportExtensions
    <System.Runtime.CompilerServices.Extension>
    Sub ExportTableData(ByVal report As Report, ByVal folder_name As String, ByVal project As Project, ByVal scenario As Scenario, ByVal ringset As RingSet, ByVal blast As Blast, Optional ByVal create_folder_for_report As Boolean = True, Optional ByVal include_report_name_in_file_name As Boolean = False)
        ' Returns silently when the report or project is Nothing or the folder is empty; scenario,
        ' ringset and blast may be Nothing because they are only assigned to the print document.
        If report Is Nothing OrElse project Is Nothing OrElse String.IsNullOrEmpty(folder_name) Then Exit Sub
        Dim document_to_print = New ReportPrintDocument(report.Clone()) With {.Project = project, .Scenario = scenario, .RingSet = ringset, .Blast = blast}
        ' Exports document_to_print.Report, not the report that was passed in.
        document_to_print.Report.ExportDelimited(folder_name, create_folder_for_report, include_report_name_in_file_name)
    End Sub


    <System.Runtime.CompilerServices.Extension>
    Sub ExportDelimited(ByVal report As Report, ByVal directoryName As String, Optional ByVal create_folder_for_report As Boolean = True, Optional ByVal include_report_name_in_file_name As Boolean = False)
        ' GetDirectories throws if directoryName does not exist, and it returns full paths, which
        ' are the names the tables folder candidate is checked against.
        Dim existing_directory_names = Directory.GetDirectories(directoryName).ToList
        ' Computed even when create_folder_for_report is False, in which case it is never used.
        Dim tables_path As String = StringExtensions.GetUniqueName(String.Format(My.Resources.UI_Strings.str_Tables, directoryName, StringExtensions.CleanFileName(report.ID)), existing_directory_names, True, 0, False)
        Dim directory_to_save_to As String = If(create_folder_for_report, tables_path, directoryName)
        If create_folder_for_report Then Directory.CreateDirectory(tables_path)
        Dim exported_table_names As New List(Of String) 'keep track of the exported table names
        For Each page As ReportPage In report
            For Each report_item In page
                Dim table_item = TryCast(report_item, TableItem)
                ' A report with no data tables writes no files, but with create_folder_for_report
                ' set it still leaves an empty tables folder behind.
                If table_item Is Nothing OrElse Not table_item.HasData Then Continue For
                ' Uniqueness is checked only against names produced in this call. For example,
                ' report ID R1 and generated name Holes give R1-Holes when the report name is
                ' included.
                Dim table_name = StringExtensions.GetUniqueName(If(include_report_name_in_file_name, String.Format("{0}-{1}", report.ID, table_item.GenerateFileName), table_item.GenerateFileName), exported_table_names, True, 0, False) 'no file should be overwritten from here.
                exported_table_names.Add(table_name)
                ' Joins with a literal backslash, so the path uses the Windows separator.
                Dim file_path As String = String.Format("{0}\{1}", directory_to_save_to, table_name)

                table_item.SaveToCSVFile(file_path) 'save the table to a csv file
            Next
        Next

    End Sub
    ''' <summary>
    ''' Exports all of the HoleTables and Ring view images to a csv file
    ''' </summary>
    ''' <param name="report"></param>
    ''' <param name="path">The path to save the table to</param>
    ''' <returns>Was it successfully exported or not</returns>
    <System.Runtime.CompilerServices.Extension>
    Public Function ExportHoleTableAndRingViewData(ByVal report As Report, ByVal path As String, ByVal project As Project, ByVal scenario As Scenario, ByVal ringset As RingSet, ByVal blast As Blast, Optional ByVal include_report_name_in_file_name As Boolean = False) As Boolean
        ' Bad arguments give False rather than an exception.
        If String.IsNullOrEmpty(path) Then
            Return False
        End If
        If report Is Nothing OrElse project Is Nothing Then
            Return False
        End If
        'clone the report to avoid changing the existing one
        Dim document_to_print = New ReportPrintDocument(report.Clone()) With {.Project = project, .Scenario = scenario, .RingSet = ringset, .Blast = blast}
        Return document_to_print.Report.ExportHoleTableAndRingViewsDelimited(path, include_report_name_in_file_name)
    End Function

    ''' <summary>
    ''' Exports all of the Hole tables and ring view images to the specified path
    ''' </summary>
    ''' <param name="report"></param>
    ''' <param name="path">The path of the csv file to save the tables to. The ring view images are saved in the directory of this path.</param>
    <System.Runtime.CompilerServices.Extension>
    Function ExportHoleTableAndRingViewsDelimited(ByVal report As Report, ByVal path As String, Optional ByVal includeReportNameInFileName As Boolean = False) As Boolean
        ' Ring view images are written into the CSV file's own directory, which is created here if
        ' missing.
        Dim directory_name As String = System.IO.Path.GetDirectoryName(path)

        If Not Directory.Exists(directory_name) Then
            Directory.CreateDirectory(directory_name)
        End If
        Dim copied_image_names As New List(Of String)
        Dim holetable_as_csv As New List(Of List(Of String))
        ' Only the first page that yields rows asks for a header; every later page passes True so
        ' its header is left out.
        Dim existing_header As Boolean = False
        For Each report_page In report
            Dim recent_ringviewname As String
            ' Skips pages without a ring set or whose Index is past the end of RingEntities, since
            ' ExportRingViewToFileImage indexes RingEntities by page.Index. With 3 ring entities,
            ' a page at index 3 is skipped.
            If report_page.RingSet Is Nothing OrElse Not report_page.Index < report_page.RingSet.RingEntities.Count Then
                Continue For
            End If
            ' The image is written before it is known whether the page has a hole table, and an
            ' empty name comes back when the page has no ring view.
            recent_ringviewname = report_page.ExportRingViewToFileImage(directory_name, copied_image_names, includeReportNameInFileName, report.ID)

            Dim csv_list As List(Of List(Of String)) = report_page.CaptureHoleTableAsCsv(recent_ringviewname, existing_header)
            ' Pages without rows leave existing_header unchanged, so the next page with a table
            ' still supplies the header.
            If csv_list.Any Then
                holetable_as_csv.AddRange(csv_list)
                existing_header = True
            Else
                Continue For
            End If
        Next
        ' Returns False without touching the CSV, although ring view images may already have been
        ' written.
        If Not holetable_as_csv.Any Then
            Return False
        End If
        ' Row 0 is always the header here, since the first contributing page was asked for one;
        ' dropping it avoids repeating the header when appending to an existing file.
        If File.Exists(path) Then
            holetable_as_csv.RemoveAt(0)
        End If
        ' FileMode.Append creates the file when it is missing and otherwise adds the rows after
        ' the existing content.
        Using file_stream As New FileStream(path, FileMode.Append, FileAccess.Write), writer As New StreamWriter(file_stream, Encoding.UTF8)
            For Each line In holetable_as_csv
                Dim csv_line As New List(Of String)
                For Each item As String In line
                    ' Chr(44) is the comma separator, and only a comma triggers the str_Item3
                    ' format; every other character is written unchanged.
                    If item.Contains(Chr(44)) Then
                        csv_line.Add(String.Format(My.Resources.UI_Strings.str_Item3, item)) 'quote items that contain the separator
                    Else
                        csv_line.Add(item)
                        Continue For
                    End If
                Next
                ' Each source row becomes one comma-joined line in the same order as it was
                ' collected.
                writer.WriteLine(String.Join(Chr(44), csv_line))
            Next
        End Using


        Return True
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function CaptureHoleTableAsCsv(ByVal page As ReportPage, ByVal suggestedImageName As String, ByVal ignoreHeader As Boolean) As List(Of List(Of String))
        ' Only the first HoleTableItem on the page is used; any others are ignored.
        Dim hole_table = TryCast(page.FirstOrDefault(Function(item) TypeOf item Is HoleTableItem), HoleTableItem)
        If hole_table Is Nothing Then Return New List(Of List(Of String))
        Dim final_list As New List(Of List(Of String))
        Dim csv_list As List(Of List(Of String)) = hole_table.ToList(ignoreHeader)
        ' When a header is wanted, row 0 of the table is treated as the header and gains an extra
        ' Ring View column.
        If Not ignoreHeader Then
            Dim header_row = csv_list.Item(0)
            csv_list.RemoveAt(0)
            header_row.Add(My.Resources.UI_Strings.str_Ring_View)
            final_list.Add(header_row)
        End If
        ' Every data row gets the image name, so the column counts match the header. For example,
        ' header [Hole, Depth] becomes [Hole, Depth, Ring View], and row [H1, 12] becomes [H1, 12,
        ' image].
        For Each row In csv_list
            row.Add(suggestedImageName) 'add the ringview image name to each row in the table
        Next
        final_list.AddRange(csv_list) 'add the csv rows to the list
        Return final_list
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ExportRingViewToFileImage(ByVal page As ReportPage, ByVal path As String, ByVal exportedImageNames As List(Of String), Optional ByVal includeReportNameInFileName As Boolean = False, Optional ByVal reportName As String = "") As String
        ' Uses only the first RingViewItem; without one, the empty string returned here ends up in
        ' the Ring View column.
        Dim ringview = TryCast(page.FirstOrDefault(Function(item) TypeOf item Is RingViewItem), RingViewItem)
        If ringview Is Nothing Then Return String.Empty

        Dim ring_set = page.RingSet
        ' Relies on the caller having checked that RingSet is not Nothing and that Index is in
        ' range.
        Dim current_ring = ring_set.RingEntities(page.Index)
        ' For example, ring set RS1, ring 4 and report Daily give RS1-4, or Daily-RS1-4 when the
        ' report name is included.
        Dim tempPath = String.Format("{0}-{1}", ring_set.ID, current_ring.Id)
        If includeReportNameInFileName Then tempPath = String.Format("{0}-{1}", reportName, tempPath)
        tempPath = StringExtensions.GetUniqueName(tempPath, exportedImageNames, True, 0, False)
        Dim image_path = UUBase.Common.files.Paths.GenerateNewFileName(path, UUBase.Common.files.Paths.MakeSafeFilename(tempPath, "_"c), ".jpg")
        ' Only image_path, the name without the directory, is returned, so the CSV rows refer to
        ' the image relative to its folder.
        Dim outputpath = System.IO.Path.Combine(path, image_path)

        ringview.DrawToImageFile(outputpath, ImageFormat.Jpeg, True) 'create an image of the ringview
        Return image_path
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function CreateErrorTextItem(ByVal report_item As IReportItem) As IReportItem
        ' Rebuilt on each call; it maps each deprecated item type to the message shown in its
        ' place.
        Dim error_dict As Dictionary(Of Type, String) = New Dictionary(Of Type, String)
        error_dict.Add(GetType(ExplosiveTable_DEPRECATED), My.Resources.UI_Strings.str_There_was_problem_with_the_explosive)
        error_dict.Add(GetType(MuckpileHistogramItem_DEPRECATED), My.Resources.UI_Strings.str_The_muck_pile_histogram_has_been)
        error_dict.Add(GetType(MuckPileTableItem_DEPRECATED), My.Resources.UI_Strings.str_The_muck_pile_table_item_has_been)
        error_dict.Add(GetType(PerBlastBarChartItem_DEPRECATED), My.Resources.UI_Strings.str_The_per_blast_bar_chart_item_has_been)
        error_dict.Add(GetType(FragmentationGraphItem_DEPRECATED), My.Resources.UI_Strings.str_Fragmentation_Graph_Item_has_been)
        error_dict.Add(GetType(GraphItem_DEPRECATED), My.Resources.UI_Strings.str_Graph_Item_has_been_depreciated)
        error_dict.Add(GetType(VODGraphItem_DEPRECATED), My.Resources.UI_Strings.str_VOD_Graph_Item_has_been_depreciated)

        ' Matches the exact runtime type only, so subclasses are not matched; any other type
        ' yields Nothing, which callers must handle.
        If Not error_dict.ContainsKey(report_item.GetType) Then Return Nothing


        Dim error_message As String = error_dict.Item(report_item.GetType)
        Dim emptyTextItem = New TextItem()
        emptyTextItem.Text = String.Format(My.Resources.UI_Strings.str_Item2, If(report_item IsNot Nothing, report_item.GetType.ToString(), My.Resources.UI_Strings.str_none2), error_message)
        ' Measures the text inside a 1000 by 1000 box to get a rough area for the placeholder.
        Dim stringSize = TextRenderer.MeasureText(emptyTextItem.Text, emptyTextItem.Font, New Size(1000, 1000),
                                                  TextFormatFlags.ModifyString Or
                                                  TextFormatFlags.WordEllipsis)
        ' Gives a square side from the text area. For example, 300 by 20 gives sqrt(6000) × 1.3 ≈
        ' 100.7, which Convert.ToInt32 rounds to 101.
        Dim sizeMultiple = Math.Sqrt(stringSize.Width * stringSize.Height) * 1.3
        emptyTextItem.TextColor =
            System.Drawing.Color.Red
        ' (100, 100) remains the location only when the item is not rectangular.
        emptyTextItem.Location = New Point(100, 100)

        emptyTextItem.Size = New Size(Convert.ToInt32(sizeMultiple), Convert.ToInt32(sizeMultiple))

        Dim rectangle_item = TryCast(report_item, IRectangularReportItem)
        If rectangle_item IsNot Nothing Then
            emptyTextItem.Location = rectangle_item.Location 'use the same location as the rectangular item
            ' Each dimension grows independently to at least the item's size and never shrinks. A
            ' 101 by 101 text box over a 400 by 50 item becomes 400 by 101.
            If emptyTextItem.Size.Width < rectangle_item.Size.Width Then
                emptyTextItem.Size = New Size(rectangle_item.Size.Width, emptyTextItem.Size.Height)
            End If
            If emptyTextItem.Size.Height < rectangle_item.Size.Height Then
                emptyTextItem.Size = New Size(emptyTextItem.Size.Width, rectangle_item.Size.Height)
            End If
        End If
        Return emptyTextItem

    End Function

    ''' <summary>
    ''' Draws an X through the item in the graphics object
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="g"></param>
    ''' <remarks>Use mainly for debugging purposed, because this will end up probably be in the final print out.</remarks>
    <System.Runtime.CompilerServices.Extension>
    Sub DrawError(ByVal item As IRectangularReportItem, ByVal g As Graphics)
        If item Is Nothing Then Exit Sub
        ' Zero or negative sizes draw nothing.
        If g Is Nothing OrElse item.Size.Width <= 0 OrElse item.Size.Height <= 0 Then Exit Sub
        ' Any exception while drawing is caught and ignored, so the X may be partly drawn or
        ' missing.
        Try
            Dim item_size = item.Size
            Dim w As Integer = item_size.Width
            Dim h As Integer = item_size.Height
            Dim x As Integer = item.Location.X

            Dim y As Integer = item.Location.Y


            'draws an X through the item


            g.DrawSafeLine(Pens.Red, x, y, x + w - 1, y + h - 1)
            ' The -1 keeps both diagonals inside the item's pixels: x = 10 and w = 5 give a span
            ' from 10 to 14.
            g.DrawSafeLine(Pens.Red, x, y + h - 1, x + w - 1, y)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Draws the specified error message to the image along with a red X through the entire rectangle
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="message"></param>
    ''' <param name="font"></param>
    ''' <param name="g"></param>
    <System.Runtime.CompilerServices.Extension>
    Sub DrawErrorWithMessage(ByVal item As IRectangularReportItem, ByVal message As String, ByVal font As Font, ByVal g As Graphics)
        ' There is no check for Nothing, so item, font and g must all be set.
        Dim message_size = g.MeasureString(message, font)

        ' The / operator divides as floating point, so for odd sizes the origin falls on a half
        ' pixel.
        g.TranslateTransform(item.Location.X + (item.Size.Width / 2), item.Location.Y + (item.Size.Height / 2)) 'move the origin to the centre of the item
        ' With the origin at the centre, this rectangle covers the item's original bounds.
        g.DrawSafeRectangle(Pens.Red, New Rectangle(New Point(-CInt(item.Size.Width / 2), -CInt(item.Size.Height / 2)), item.Size))

        ' Despite its name, this holds the full wrapped text size, with the wrap width set to the
        ' item's width.
        Dim height = g.MeasureString(message, font, item.Size.Width)
        ' Ceiling rounds the text box up so the measured text is not clipped, and the box is
        ' centred on the translated origin.
        g.DrawString(message, font, Brushes.Red,
                     New Rectangle(New Point(-CInt(Math.Ceiling(height.Width / 2)), -CInt(Math.Ceiling(height.Height / 2))),
                                   New Size(CInt(Math.Ceiling(height.Width)), CInt(Math.Ceiling(height.Height)))))
        ' Undoes the earlier translation so later drawing on the same Graphics is not offset.
        g.TranslateTransform(-(item.Location.X) - (item.Size.Width / 2), -item.Location.Y - (item.Size.Height / 2))
    End Sub
End Module
