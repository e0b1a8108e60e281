Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Serialization

Namespace Aegis.Reports

    ''' <summary>
    ''' A report built from a page with a text item, drawn as the preview draws it, written as the
    ''' project keeps it (compressed binary report) and read back. Pending until the report classes
    ''' (and the project model they take) are in the build.
    ''' </summary>
    Public Class ReportTests

        ' A new scenario is named by a hidden string (and a project with a nameless scenario can't be written): the tests name it.
        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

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

        ''' <summary>A project whose ring set "Stope 1" holds two rings of three holes.</summary>
        Private Shared Function NewProjectWithRingSet(ByRef ringSet As Global.Aegis.RingSet) As Global.Aegis.Project
            Dim project As New Global.Aegis.Project()
            ringSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim entities As New List(Of Global.Aegis.RingEntity)
            For r = 0 To 1
                Dim ring As New Ring("R" & (r + 1)) With {.plane = New Plane3(New Point3(0, r * 3.0, 0), New Vector3(0, 1, 0))}
                For i = 0 To 2
                    ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, r * 3.0, 0), New Point3(i * 2.0, r * 3.0, 10)}), 0.045))
                Next
                entities.Add(New Global.Aegis.RingEntity(ringSet, ring))
            Next
            Call New Global.Aegis.AddRingsToRingsetCommand(entities, ringSet).Execute()
            Return project
        End Function

        ''' <summary>
        ''' The main window's way with a ring-set template (Main.ScenariosBlastsAndGalleries.vb, gallery item clicked): the report the template makes for
        ''' the ring set (a ring page for each ring, with the ring menu's detonator count and explosive tables) is kept with the ring set,
        ''' each page is drawn as the preview draws it, and the report is written with the project and read back.
        ''' </summary>
        <Fact>
        Public Sub RingSetTemplateGivesAPagePerRingKeptWithTheProject()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            Dim project = NewProjectWithRingSet(ringSet)
            Dim template As New Global.Aegis.Report() With {.ID = "Ring sheet", .Type = Global.Aegis.Report.ReportType.RingSetReport}
            Dim templatePage As New Global.Aegis.ReportPage()
            templatePage.Add(New Global.Aegis.TextItem() With {.Text = "Ring {Ring} of {RingSet}", .Location = New Point(50, 50), .Size = New Size(300, 40)})
            templatePage.Add(New Global.Aegis.DetonatorCountTable(Global.Aegis.IReportItem.ItemContext.Ring) With {.Location = New Point(50, 150), .Size = New Size(300, 200)})
            templatePage.Add(New Global.Aegis.ExplosiveTable2(Global.Aegis.IReportItem.ItemContext.Ring) With {.Location = New Point(50, 400), .Size = New Size(300, 200)})
            template.Add(templatePage)

            Using report As New Global.Aegis.Report(template.Clone(), ringSet)
                Dim binary = Global.Aegis.BinaryReport.ApplyReportTemplate(report, ringSet)
                Assert.Same(binary, ringSet.BinaryReports.Single())
                Assert.Equal({0, 1}, report.Select(Function(page) page.Index))
                For Each page In report
                    page.Project = project
                    Using bitmap As New Bitmap(850, 1100), g = Graphics.FromImage(bitmap)
                        g.Clear(Color.White)
                        For Each item As Global.Aegis.IReportItem In page
                            item.Measure(g)
                            item.Draw(g)
                        Next
                        Assert.True(Enumerable.Range(50, 300).Any(Function(x) Enumerable.Range(50, 40).Any(Function(y) bitmap.GetPixel(x, y).R < 128)))
                    End Using
                Next
            End Using

            Dim ms As New MemoryStream()
            project.WriteToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
            ms.Position = 0
            Dim kept = New Global.Aegis.Project(ms).ActiveScenario.RingSets.Single().BinaryReports.Single()
            Assert.Equal("Ring sheet", kept.Name)
            Using reread = kept.RehydrateReport()
                Assert.Equal(2, reread.Count)
                Assert.All(reread.SelectMany(Function(page) page), Sub(item) Assert.Equal(Global.Aegis.IReportItem.ItemContext.Ring, item.Context))
                Assert.All(reread, Sub(page) Assert.Equal(3, page.Count))
            End Using
        End Sub

        ''' <summary>A ring table's drill column on a ring set made without a drill (as NewProjectWithRingSet makes it) is empty.</summary>
        <Fact>
        Public Sub RingTableDrillColumnIsEmptyForARingSetWithoutADrill()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim header As New Global.Aegis.PerRingTableHeader() With {.ColumnValue = Global.Aegis.PerRingTableHeader.TableField.DrillID}
            Assert.Equal(String.Empty, header.getValue(ringSet.RingEntities.First(), True))
        End Sub

        ''' <summary>The items the editor's menus insert come back from the report's stream (its clone, as the editor opens it) as they went in.</summary>
        <Fact>
        Public Sub InsertedItemsAreReadBackFromTheReportsStream()
            Dim types = {GetType(Global.Aegis.ArrowItem), GetType(Global.Aegis.LineReportItem), GetType(Global.Aegis.LongSectionView),
                         GetType(Global.Aegis.ExtendedHoleTableItem), GetType(Global.Aegis.DetonatorLegLengthTable), GetType(Global.Aegis.DetonatorCountTable), GetType(Global.Aegis.DetonatorByDelayTable),
                         GetType(Global.Aegis.DetonatorByLegLengthAndDelayTable), GetType(Global.Aegis.ExplosiveTable2), GetType(Global.Aegis.RingContext_AllCostItemsTable),
                         GetType(Global.Aegis.RingContext_ProductTable), GetType(Global.Aegis.RingsetContext_AllCostItemsTable), GetType(Global.Aegis.RingsetContext_RingCostItemsTable),
                         GetType(Global.Aegis.SlotContext_CostTable), GetType(Global.Aegis.SlotContext_ProductTable), GetType(Global.Aegis.SlotTableItem), GetType(Global.Aegis.WeightPerDelayTable),
                         GetType(Global.Aegis.RingViewItem), GetType(Global.Aegis.RingSetRingViewItem), GetType(Global.Aegis.PlanViewItem), GetType(Global.Aegis.BlastPlanViewItem), GetType(Global.Aegis.SlotViewItem)}
            Dim report As New Global.Aegis.Report() With {.ID = "Items"}
            Dim page As New Global.Aegis.ReportPage()
            For Each t In types
                page.Add(DirectCast(Activator.CreateInstance(t), Global.Aegis.IReportItem))
            Next
            report.Add(page)
            Using copy = report.Clone()
                Assert.Equal(types, copy.Single().Select(Function(item) item.GetType()))
            End Using
        End Sub

        ''' <summary>The report settings' explosive icons grid (IconSettingsSection): the mappings it is set up with are its rows, and a row added in it joins the mappings.</summary>
        <Fact>
        Public Sub ExplosiveIconGridShowsTheMappingsAndKeepsAnAddedRow()
            Dim mappings As New List(Of Global.Aegis.SVGIconMapping) From {New Global.Aegis.SVGIconMapping() With {.ItemID = "ANFO"}}
            Dim controller As New Global.Aegis.SVGMarkerGridController()
            controller.SetupMappings(New Global.Aegis.SVGIconMapping(), New Global.Aegis.SVGIconMapping(), mappings)
            Assert.Equal({Nothing, Nothing, "ANFO"}, controller.DataList.Select(Function(row) row.IconMapping.ItemID))

            Dim added As New Global.Aegis.SVGIconMapping() With {.ItemID = "EMULSION"}
            controller.DataList.Add(New Global.Aegis.SVGMarkerGridController.GridMappingWrapper(added))
            Assert.Same(added, mappings.Last())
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
