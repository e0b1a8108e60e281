Imports System.IO
Imports UUBase.Common.Serialization

Namespace Aegis.Reports

    ''' <summary>
    ''' A report built from a page with a text item, drawn as the preview draws it, written as the
    ''' project keeps it (compressed binary report) and read back. Pending until the report classes
    ''' (and the project model they take) are in the build.
    ''' </summary>
    Public Class ReportTests

        Private Shared Function BuildReport() As Global.Aegis.Report
            Dim report As New Global.Aegis.Report() With {.ID = "Blast summary", .Description = "Test report"}
            Dim page As New Global.Aegis.ReportPage()
            page.Add(New Global.Aegis.TextItem() With {.Text = "Page {Page} of {PageCount}", .Location = New Point(50, 50), .Size = New Size(300, 40)})
            report.Add(page)
            Return report
        End Function

        <Fact>
        Public Sub ReportIsWrittenAndReadBackWithItsPagesAndItems()
            Dim report = BuildReport()
            Dim binary As New Global.Aegis.BinaryReport(report)
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & Global.Aegis.ProjectConstants.ReportBinaryExtension)
            Try
                Using stream = IO.File.Create(file)
                    binary.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
                End Using
                Dim readBack As Global.Aegis.BinaryReport
                Using stream = IO.File.OpenRead(file)
                    readBack = New Global.Aegis.BinaryReport(stream)
                End Using
                Assert.Equal("Blast summary", readBack.Name)
                Using rehydrated = readBack.RehydrateReport()
                    Assert.Equal("Test report", rehydrated.Description)
                    Dim item = Assert.IsType(Of Global.Aegis.TextItem)(rehydrated.Single().Single())
                    Assert.Equal("Page {Page} of {PageCount}", item.Text)
                    Assert.Equal(New Point(50, 50), item.Location)
                End Using
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub PreviewDrawsTheResolvedText()
            Dim report = BuildReport()
            Dim page = report.Single()
            Using bitmap As New Bitmap(850, 1100), g = Graphics.FromImage(bitmap)
                g.Clear(Color.White)
                For Each item As Global.Aegis.IReportItem In page
                    item.Measure(g)
                    item.Draw(g)
                Next
                ' The text is drawn in black where the item stands, and nowhere else.
                Dim inked = Enumerable.Range(50, 300).Any(Function(x) Enumerable.Range(50, 40).Any(Function(y) bitmap.GetPixel(x, y).R < 128))
                Assert.True(inked)
                Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(600, 800).ToArgb())
            End Using
        End Sub

        <Fact>
        Public Sub TruncatedReportIsRefusedWithWhatWasReadOfIt()
            Dim bytes = BuildReport().ToArray(calmeZo.Aegis.Base.Version.MostRecent)
            Using stream As New MemoryStream(bytes, 0, bytes.Length \ 2)
                ' The message's text is a hidden string; what was read before the cut comes with the refusal.
                Dim ex = Assert.Throws(Of LoadingException(Of Global.Aegis.Report))(Function() New Global.Aegis.Report(stream))
                Assert.Equal("Blast summary", ex.Recovered.ID)
            End Using
        End Sub

    End Class

End Namespace
