' Measures how large the active project's reports are once serialized, and writes the figures as
' text into OutputTextbox on this debug form. Each stored BinaryReport is rehydrated into a Report
' and measured by writing it at the most recent version into a MemoryStream. ReportSizes lists one
' row per report, ReportSizes2 breaks each report down into pages and page items, and
' ReportZipSizes compares raw binaries with gzip output. Reports come from each scenario, its ring
' sets and its blasts; ReportSizes3 also adds project-level binary reports. All rehydrated reports
' are collected in a list and disposed together after the output text has been set.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Aegis.Library.Logger
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ServiceModel
Imports Aegis.MineralValueService
Imports DevExpress.XtraGrid.Columns
Imports CSDL
Imports calmeZo.Aegis.UI.Common
Imports Aegis.Trumpet
Imports System.IO
Imports System.IO.Compression
Imports Stroma.Grid
Imports System.Drawing.Drawing2D
Imports Lansaren.Api
Imports System.Text

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Serializes the whole report at the most recent version into a throwaway stream, so the
    ''' stream's length is the byte size; each call serializes the report again from scratch.
    ''' </summary>
    Private Function GetReportsSize(ByVal report As Report) As Long
        Using stream As New MemoryStream
            report.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
            Return stream.Length
        End Using
    End Function
    ''' <summary>
    ''' Uses the same measurement as GetReportsSize, but for a single page.
    ''' </summary>
    Private Function GetReportPageSize(ByVal report As ReportPage) As Long
        Using stream As New MemoryStream
            report.WriteToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
            Return stream.Length
        End Using
    End Function
    ''' <summary>
    ''' Uses the same measurement for a single report item.
    ''' </summary>
    Private Function GetIReportItemSize(ByVal report As IReportItem) As Long
        Using stream As New MemoryStream
            report.writeToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
            Return stream.Length
        End Using
    End Function

    Private Sub ReportSizesFormButton_Click(sender As System.Object, e As System.EventArgs) Handles ReportSizesFormButton.Click
        ' The manager receives the shared _global, and Show(Me) opens it modeless with this form
        ' as its owner.
        Dim form As New ProjectReportsManager(_global)
        form.Show(Me)
    End Sub
    Private Sub ReportSizesButton_Click(sender As System.Object, e As System.EventArgs) Handles ReportSizesButton.Click
        ReportSizes()
    End Sub

    ''' <summary>
    ''' Joins the parts with a single-character separator, for example {"S1","R7"} with "/" gives
    ''' "S1/R7".
    ''' </summary>
    Private Function ListJoin(ByVal items As String(), ByVal delimitter As Char) As String
        Return String.Join(delimitter, items)
    End Function
    ''' <summary>
    ''' Writes one semicolon-separated row per scenario, ring-set and blast report; project-level
    ''' reports are not included, unlike in ReportSizes3.
    ''' </summary>
    Private Sub ReportSizes()
        Dim reports As New List(Of Report)
        Dim delimitter As Char = ";"
        Dim idDelim As Char = "/"

        Dim output As New Text.StringBuilder
        ' The Count column is report.Count, which ReportSizes2Helper treats as the number of pages
        ' when it iterates the report.
        output.AppendLine(String.Join(delimitter, New String() {"Scenario Id/Report Id", "File Size (bytes)", "Count"}))

        For Each scenario As Scenario In _global.ActiveProject.Scenarios
            Dim scenarioID As String = scenario.Id
            For Each binReport As BinaryReport In scenario.BinaryReports
                Dim report As Report = binReport.RehydrateReport
                ' Every rehydrated report is kept so that all of them can be disposed together
                ' once the text is built.
                reports.Add(report)
                Dim ID As String = ListJoin(New String() {scenarioID, report.Id}, idDelim)
                output.AppendLine(ListJoin(New String() {ID, GetReportsSize(report).ToString, report.Count.ToString}, delimitter))
            Next
            For Each ringset As RingSet In scenario.RingSets
                Dim ringsetID As String = ringset.Id
                For Each binReport As BinaryReport In ringset.BinaryReports
                    Dim report As Report = binReport.RehydrateReport
                    reports.Add(report)
                    ' Ring-set and blast IDs both take the middle slot of the path, so a
                    ' three-part ID does not by itself say which kind of parent it came from.
                    Dim ID As String = ListJoin(New String() {scenarioID, ringsetID, report.Id}, idDelim)
                    output.AppendLine(ListJoin(New String() {ID, GetReportsSize(report).ToString, report.Count.ToString}, delimitter))
                Next
            Next
            For Each blast As Blast In scenario.Blasts
                Dim blastID As String = blast.Id
                For Each binReport As BinaryReport In blast.BinaryReports
                    Dim report As Report = binReport.RehydrateReport
                    reports.Add(report)
                    Dim ID As String = ListJoin(New String() {scenarioID, blastID, report.Id}, idDelim)
                    output.AppendLine(ListJoin(New String() {ID, GetReportsSize(report).ToString, report.Count.ToString}, delimitter))
                Next
            Next
        Next
        ' The text is set before disposal; the built string does not depend on the reports staying
        ' alive.
        OutputTextbox.Text = output.ToString

        UUBase.Extensions.IListExtensions.DisposeItemsAndClearList(reports)
    End Sub
    ''' <summary>
    ''' This event-handler signature only forwards to the parameterless overload.
    ''' </summary>
    Private Sub ReportSizes2(sender As Object, e As System.EventArgs)
        ReportSizes2()
    End Sub
    Private Sub ReportSizes2()
        Dim reports As New List(Of Report)
        Dim delimitter As Char = ";"
        Dim idDelim As Char = "/"

        Dim output As New Text.StringBuilder
        ' Writes one row per report item; the report and page values repeat on every item row of
        ' that page.
        output.AppendLine(String.Join(delimitter, New String() {"Scenario Id/Ringset Id/Report Id", "Report Size (bytes)", "Page Total", "Page Number", "Page Size (bytes)", "Report Item Name", "File Size (bytes)"}))

        For Each scenario As Scenario In _global.ActiveProject.Scenarios
            Dim scenarioID As String = scenario.Id
            For Each binReport As BinaryReport In scenario.BinaryReports
                Dim report As Report = binReport.RehydrateReport
                reports.Add(report)
                Dim ID As String = ListJoin(New String() {scenarioID, report.Id}, idDelim)
                ReportSizes2Helper(ID, report, delimitter, output)
            Next
            For Each ringset As RingSet In scenario.RingSets
                Dim ringsetID As String = ringset.Id
                For Each binReport As BinaryReport In ringset.BinaryReports
                    Dim report As Report = binReport.RehydrateReport
                    reports.Add(report)
                    Dim ID As String = ListJoin(New String() {scenarioID, ringsetID, report.Id}, idDelim)
                    ReportSizes2Helper(ID, report, delimitter, output)
                Next
            Next
            For Each blast As Blast In scenario.Blasts
                Dim blastID As String = blast.Id
                For Each binReport As BinaryReport In blast.BinaryReports
                    Dim report As Report = binReport.RehydrateReport
                    reports.Add(report)
                    Dim ID As String = ListJoin(New String() {scenarioID, blastID, report.Id}, idDelim)
                    ReportSizes2Helper(ID, report, delimitter, output)
                Next
            Next
        Next
        OutputTextbox.Text = output.ToString

        UUBase.Extensions.IListExtensions.DisposeItemsAndClearList(reports)
    End Sub
    Private Sub ReportSizes2Helper(ByVal id As String, ByVal report As Report, ByVal delimitter As Char, ByVal output As System.Text.StringBuilder)
        Dim size As String
        Dim pageTotal As String
        Dim pageCount As Integer
        ' A report that is Nothing or has no pages produces no rows at all, so it is missing from
        ' the table rather than shown with zero.
        If report Is Nothing OrElse report.Count = 0 Then Exit Sub
        size = GetReportsSize(report).ToString
        Dim reportPageCount As Integer = report.Count
        pageTotal = reportPageCount.ToString
        ' Page numbers are 1-based, so a report with 3 pages gives Page Total "3" and Page Numbers
        ' 1, 2 and 3.
        pageCount = 1
        For Each reportPage As ReportPage In report
            ReportSizes2Helper(id, size.ToString, pageTotal, pageCount.ToString, reportPage, delimitter, output)
            pageCount += 1
        Next
    End Sub

    Private Sub ReportSizes2Helper(ByVal id As String, ByVal reportSize As String, ByVal pageTotal As String, ByVal pageCount As String, ByVal page As ReportPage, ByVal delimitter As Char, ByVal output As System.Text.StringBuilder)
        Dim pageSize As String
        ' An empty page emits nothing, so its number is skipped in the Page Number sequence.
        If page Is Nothing OrElse page.Count = 0 Then Exit Sub
        pageSize = GetReportPageSize(page).ToString
        Dim pageItemCount = page.Count
        For Each item As IReportItem In page
            Dim size As String = GetIReportItemSize(item).ToString
            ' Produces a row such as "S1/R7;20480;3;2;4096;Legend;512", with all sizes in bytes.
            output.AppendLine(ListJoin(New String() {id, reportSize, pageTotal, pageCount, pageSize, item.ItemName, size}, delimitter))
        Next
    End Sub

    Private Sub BinaryReportButton_Click(sender As System.Object, e As System.EventArgs) Handles BinaryReportButton.Click
        ReportZipSizes()
    End Sub

    ''' <summary>
    ''' Gathers every BinaryReport from the project, its scenarios, ring sets and blasts into one
    ''' list, then rehydrates each one; the caller owns the returned reports and must dispose them.
    ''' </summary>
    Private Function ReportSizes3() As List(Of Report)
        Dim ameBieds As New List(Of BinaryReport)
        ameBieds.AddRange(_global.ActiveProject.BinaryReports)
        For Each scenario As Scenario In _global.ActiveProject.Scenarios
            ameBieds.AddRange(scenario.BinaryReports)
            For Each ringset As RingSet In scenario.RingSets
                ameBieds.AddRange(ringset.BinaryReports)
            Next
            For Each blast As Blast In scenario.Blasts
                ameBieds.AddRange(blast.BinaryReports)
            Next
        Next

        Dim reports As New List(Of Report)
        For Each boObject In ameBieds
            reports.Add(boObject.RehydrateReport)
        Next
        Return reports
    End Function
    ''' <summary>
    ''' Re-encodes each report as a BinaryReport, writes all of them into one gzip stream, reads
    ''' them back from it, and then compares per-report compression through ZipHelper.
    ''' </summary>
    Private Sub ReportZipSizes()
        Dim output As New Text.StringBuilder

        Dim reports As List(Of Report) = ReportSizes3()
        Dim reportsB As New List(Of BinaryReport)
        Dim zippedBytes As Byte()

        For Each boReport In reports
            Dim binReport As New BinaryReport(boReport)
            ' MB is Binary.Length divided by 1048576 and rounded to four places, for example
            ' 1572864 bytes shows as 1.5.
            output.AppendFormat("Report {0} binary is {1} MB", binReport.Name, Math.Round(binReport.Binary.Length / (1024 * 1024), 4)).AppendLine()
            reportsB.Add(binReport)
        Next

        Using zipMemStream As New MemoryStream()
            ' Passing a CompressionLevel opens the GZipStream for compression. The layout is an
            ' Int32 count followed by each report in list order, and the reading loop below
            ' depends on that same order.
            Using zipStream3 As New GZipStream(zipMemStream, CompressionLevel.Optimal)
                Dim writer3 As New BinaryWriter(zipStream3)
                ' Write a collection of reports
                writer3.Write(reportsB.Count)
                For Each boReport In reportsB
                    boReport.Write(zipStream3, calmeZo.Aegis.Base.Version.MostRecent)
                Next
            End Using
            ' ToArray is read after the GZipStream is disposed, so the gzip data has been fully
            ' flushed; MemoryStream.ToArray still works after the stream has been closed.
            zippedBytes = zipMemStream.ToArray
        End Using
        output.AppendLine("==============================================================")
        ' The figure is the compressed size of all reports together, in MB.
        output.AppendFormat("All written in write order with a count of {0} MB", Math.Round(zippedBytes.Length / (1024 * 1024), 4)).AppendLine()
        output.AppendLine("==============================================================")
        output.AppendLine("")

        output.AppendLine("Reading back reports")
        output.AppendLine("--------------------------------------------------------------")
        ' Read a collection of reports
        Using zipMemStream As New MemoryStream(zippedBytes)
            Using zipStream As New GZipStream(zipMemStream, CompressionMode.Decompress)
                Dim reader As New BinaryReader(zipStream)
                ' Reads back the leading count that BinaryWriter stored as a 4-byte integer.
                Dim count As Integer = reader.ReadInt32
                output.AppendFormat("Total count of {0} reports", count).AppendLine()

                Dim reportCount As Integer = count - 1, currentReportIndex As Integer = 0
                ' The loop runs from 0 to count - 1, so a count of 0 runs no iterations. Each
                ' BinaryReport constructor must consume exactly one report's bytes for the next
                ' one to start in the right place.
                For currentReportIndex = 0 To reportCount
                    Dim blarg As New BinaryReport(zipStream)
                    output.AppendFormat("Report {0} is {1} MB", blarg.Name, Math.Round(blarg.Binary.Length / (1024 * 1024), 4)).AppendLine()
                Next
            End Using
        End Using
        output.AppendLine("==============================================================")
        output.AppendLine("==============================================================")
        output.AppendLine("Zip Size Versus Binary Size")

        ' For each report this lists the raw binary length, its ZipHelper-compressed length, and
        ' the length after decompressing that result again. Comparing the first and third figures
        ' shows whether the round trip restored the original length.
        For Each report As BinaryReport In reportsB
            Dim binary As Byte() = report.Binary
            Dim zipped As Byte() = calmeZo.Utilities.Helpers.ZipHelper.Compress(report.Binary)
            Dim unzipped As Byte() = calmeZo.Utilities.Helpers.ZipHelper.Decompress(zipped)
            output.AppendFormat("Report {0} compressed to {1} MB", report.Name, Math.Round(binary.Length / (1024 * 1024), 4)).AppendLine()
            output.AppendFormat("Report {0} zipped                {1} MB", report.Name, Math.Round(zipped.Length / (1024 * 1024), 4)).AppendLine()
            output.AppendFormat("Report {0} unzipped              {1} MB", report.Name, Math.Round(unzipped.Length / (1024 * 1024), 4)).AppendLine()
            output.AppendLine()
        Next

        OutputTextbox.Text = output.ToString
        ' Only the rehydrated Report objects from ReportSizes3 are disposed here.
        UUBase.Extensions.IListExtensions.DisposeItemsAndClearList(reports)
    End Sub
End Class
