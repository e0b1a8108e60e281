' Prints a report and renders its pages for on-screen preview and thumbnails, and pushes the
' chosen project, scenario, ring set, blast and template index into every page of the report. Each
' context setter re-applies all of these values to each page, then raises PropertyChanged. Paper
' size and orientation live on the report and are copied into DefaultPageSettings, after which the
' page size and margin rectangle are recomputed. Printing runs through OnBeginPrint, which builds
' an enumerator over the chosen pages and moves it to the first one, and then through OnPrintPage,
' which draws the current page and advances.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class ReportPrintDocument
    Inherits PrintDocument
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Built anew by OnBeginPrint for each print job and already positioned on the first page when
    ''' OnPrintPage first runs.
    ''' </summary>
    Private printPagesEnumerator As IEnumerator(Of ReportPage)

    Private inSuppressPropertyChanged As Boolean
    Public Property SuspendMeasurement As Boolean
        Get
            Return inSuppressPropertyChanged
        End Get
        Set(value As Boolean)
            inSuppressPropertyChanged = value
        End Set
    End Property

    Private inSelectionIndex As Integer
    Public Property SelectionIndex As Integer
        Get
            Return inSelectionIndex
        End Get
        Set(value As Integer)
            inSelectionIndex = value
        End Set
    End Property

    Private inCustomRangeSelection As String
    Public Property CustomRangeSelection As String
        Get
            Return inCustomRangeSelection
        End Get
        Set(value As String)
            inCustomRangeSelection = value
        End Set
    End Property

    Public Const PROJECT_PROPERTY_IDENTIFIER As String = "Project"
    Private inProject As Project
    Public Property Project As Project
        Get
            Return inProject
        End Get
        Set(value As Project)
            If inProject IsNot value Then
                inProject = value
                setMemberContextInitFromCollection()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROJECT_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const SCENARIO_PROPERTY_IDENTIFIER As String = "Scenario"
    Private inScenario As Scenario
    Public Property Scenario As Scenario
        Get
            Return inScenario
        End Get
        Set(value As Scenario)
            If inScenario IsNot value Then
                inScenario = value
                setMemberContextInitFromCollection()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SCENARIO_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const RING_SET_PROPERTY_IDENTIFIER As String = "RingSet"
    Private inRingSet As RingSet
    Public Property RingSet As RingSet
        Get
            Return inRingSet
        End Get
        Set(value As RingSet)
            If inRingSet IsNot value Then
                inRingSet = value
                ' Resets the index straight to 0 without raising a TemplateIndex change, so the
                ' page update below already uses 0.
                inTemplateIndex = 0
                setMemberContextInitFromCollection()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(RING_SET_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const BLAST_PROPERTY_IDENTIFIER As String = "Blast"
    Private inBlast As Blast
    Public Property Blast As Blast
        Get
            Return inBlast
        End Get
        Set(value As Blast)
            If inBlast IsNot value Then
                inBlast = value
                setMemberContextInitFromCollection()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(BLAST_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const TEMPLATE_INDEX_PROPERTY_IDENTIFIER As String = "TemplateIndex"
    Private inTemplateIndex As Integer
    Public Property TemplateIndex As Integer
        Get
            Return inTemplateIndex
        End Get
        Set(value As Integer)
            If inTemplateIndex <> value Then
                inTemplateIndex = value
                setMemberContextInitFromCollection()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(TEMPLATE_INDEX_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const PAPER_SIZE_PROPERTY_IDENTIFIER As String = "PaperSize"
    Public Const LANDSCAPE_PROPERTY_IDENTIFIER As String = "Landscape"
    Public Const PAGE_SIZE_PROPERTY_IDENTIFIER As String = "PageSize"
    Private inPageSize As Size
    Public Const MARGIN_RECTANGLE_PROPERTY_IDENTIFIER As String = "MarginRectangle"
    Private inMarginRectangle As RectangleF
    ''' <summary>
    ''' The report owns the paper size and orientation; PaperSize and Landscape read and write them
    ''' here rather than keeping copies.
    ''' </summary>
    Private inReport As Report

    ''' <summary>
    ''' Thumbnails are drawn at twice the requested size and then reduced, which smooths the result.
    ''' </summary>
    Private Const THUMBNAIL_SUPERSAMPLING As Integer = 2

    ''' <summary>The document that previews and prints the report's pages on its paper, in its orientation.</summary>
    Public Sub New(report As Report)
        ' updatePageMeasurements below can throw AegisDefaultPrinterException, so construction
        ' fails when the printer settings are invalid.
        inReport = report
        DocumentName = report.ID
        DefaultPageSettings.PaperSize = report.PaperSize
        DefaultPageSettings.Landscape = report.Landscape
        updatePageMeasurements()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Copies the current context to every page. For template reports each page takes
    ''' inTemplateIndex, which is then corrected by the page's context when it falls outside the
    ''' matching collection. For example, a Slot page with template index 5 and only 3 ring entities
    ''' takes the position of the first entity whose ring has a slot; if no ring has one, the index
    ''' stays 5.
    ''' </summary>
    Private Sub setMemberContextInitFromCollection()
        For Each page As ReportPage In inReport
            page.Project = inProject
            page.Scenario = inScenario
            page.RingSet = inRingSet
            page.Blast = inBlast
            ' Checks in this branch mostly only run when the ring set or scenario is set, so a
            ' missing context leaves the template index unchanged.
            If inReport.Template Then
                page.Index = inTemplateIndex
                If page.Context = IReportItem.ItemContext.Slot AndAlso inRingSet IsNot Nothing AndAlso (inTemplateIndex >= inRingSet.RingEntities.Count OrElse inRingSet.RingEntities(inTemplateIndex).Ring.Slot Is Nothing) Then
                    For Each ringEntity As RingEntity In inRingSet.RingEntities
                        If ringEntity.Ring.Slot IsNot Nothing Then
                            page.Index = inRingSet.RingEntities.IndexOf(ringEntity)
                            Exit For
                        End If
                    Next
                ElseIf page.Context = IReportItem.ItemContext.Ring AndAlso inRingSet IsNot Nothing AndAlso inTemplateIndex >= inRingSet.RingEntities.Count Then
                    page.Index = 0
                ElseIf page.Context = IReportItem.ItemContext.Blast AndAlso inScenario IsNot Nothing AndAlso inTemplateIndex >= inScenario.Blasts.Count Then
                    page.Index = 0
                ElseIf page.Context = IReportItem.ItemContext.RingSet AndAlso inScenario IsNot Nothing AndAlso inTemplateIndex >= inScenario.RingSets.Count Then
                    ' Out of range in a ring set report, the page falls back to the current ring
                    ' set's position; Math.Max turns "not found" (-1) into 0.
                    If inReport.Type = Aegis.Report.ReportType.RingSetReport AndAlso inScenario IsNot Nothing AndAlso inScenario.RingSets IsNot Nothing AndAlso inScenario.RingSets.Count > 0 Then
                        page.Index = Math.Max(0, inScenario.RingSets.IndexOf(inRingSet))
                    Else
                        page.Index = 0
                    End If
                End If
            ElseIf page.Context = IReportItem.ItemContext.RingSet AndAlso inReport.Type = Aegis.Report.ReportType.RingSetReport AndAlso inScenario IsNot Nothing AndAlso inScenario.RingSets IsNot Nothing AndAlso inScenario.RingSets.Count > 0 Then
                Dim ringSetIndex As Integer = inScenario.RingSets.IndexOf(inRingSet)
                If ringSetIndex >= 0 Then
                    page.Index = ringSetIndex
                End If
            End If
        Next
    End Sub

    Public Property PaperSize As PaperSize
        Get
            Return inReport.PaperSize
        End Get
        Set(value As PaperSize)
            If inReport.PaperSize IsNot value Then
                ' A different PaperSize object with the same width and height is ignored, so no
                ' measurement or event happens for it.
                If inReport.PaperSize.Height <> value.Height OrElse inReport.PaperSize.Width <> value.Width Then
                    inReport.PaperSize = value
                    DefaultPageSettings.PaperSize = inReport.PaperSize
                    updatePageMeasurements()
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PAPER_SIZE_PROPERTY_IDENTIFIER))
                End If
            End If
        End Set
    End Property

    Public Property Landscape As Boolean
        Get
            Return inReport.Landscape
        End Get
        Set(value As Boolean)
            ' Report returns inReport, so this reads and writes the same report as the getter.
            If Report.Landscape <> value Then
                Report.Landscape = value
                DefaultPageSettings.Landscape = Report.Landscape
                updatePageMeasurements()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(LANDSCAPE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public ReadOnly Property PageSize As Size
        Get
            Return inPageSize
        End Get
    End Property

    Public ReadOnly Property MarginRectangle As RectangleF
        Get
            Return inMarginRectangle
        End Get
    End Property

    Public ReadOnly Property Report As Report
        Get
            Return inReport
        End Get
    End Property

    Private Sub updatePageMeasurements()
        ' Reading Bounds and Margins needs a valid printer, so an invalid one raises an exception
        ' carrying the three joined resource messages.
        If Not DefaultPageSettings.PrinterSettings.IsValid Then
            Dim messages As New List(Of String)
            messages.Add(My.Resources.UI_Strings.str_The_default_printer_is_not_valid)
            messages.Add(My.Resources.UI_Strings.str_Please_check_to_make_sure_that_there)
            messages.Add(My.Resources.UI_Strings.str_that_the_print_spooler_service_is)
            Throw New AegisDefaultPrinterException(String.Join(Environment.NewLine, messages))
        End If
        ' Bounds are in hundredths of an inch and already reflect landscape, so width and height
        ' swap along with the orientation.
        inPageSize = DefaultPageSettings.Bounds.Size
        Dim margins As Margins = DefaultPageSettings.Margins
        ' The margin rectangle is the page minus all four margins; an 850 by 1100 page with 100
        ' margins gives (100, 100, 650, 900).
        inMarginRectangle = New RectangleF(margins.Left, margins.Top, inPageSize.Width - margins.Left - margins.Right, inPageSize.Height - margins.Top - margins.Bottom)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PAGE_SIZE_PROPERTY_IDENTIFIER))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(MARGIN_RECTANGLE_PROPERTY_IDENTIFIER))
    End Sub

    Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        ' Each branch copies the report into a new list, so the job prints a fixed set of pages.
        Dim range As PrintRange = PrinterSettings.PrintRange
        Select Case range
            Case PrintRange.AllPages
                ' All pages ignores FromPage and ToPage and prints the whole report.
                printPagesEnumerator = New List(Of ReportPage)(inReport).GetEnumerator()
            Case PrintRange.SomePages
                ' FromPage and ToPage are 1-based and inclusive, while GetRange starts at 0.
                ' FromPage 2 and ToPage 4 give GetRange(1, 3).
                Dim someCount As Integer = PrinterSettings.ToPage - PrinterSettings.FromPage + 1
                printPagesEnumerator = New List(Of ReportPage)(inReport).GetRange(PrinterSettings.FromPage - 1, someCount).GetEnumerator()
            ' A custom range text takes precedence; without one, Selection prints just the page at
            ' SelectionIndex, like CurrentPage.
            Case PrintRange.Selection
                If Not String.IsNullOrEmpty(CustomRangeSelection) Then
                    Dim pageNumbers As List(Of Integer) = parseCustomRange(CustomRangeSelection)
                    If pageNumbers Is Nothing Then
                        Return
                    End If
                    Dim pages As New List(Of ReportPage)
                    For Each pageNumber As Integer In pageNumbers
                        ' Numbers outside the printer's MinimumPage to MaximumPage range are
                        ' skipped; the rest are 1-based, hence the minus one. Duplicates are kept,
                        ' so "2,2" prints page 2 twice.
                        If pageNumber >= PrinterSettings.MinimumPage AndAlso pageNumber <= PrinterSettings.MaximumPage Then
                            pages.Add(inReport(pageNumber - 1))
                        End If
                    Next
                    printPagesEnumerator = pages.GetEnumerator()
                Else
                    printPagesEnumerator = New List(Of ReportPage)(inReport).GetRange(SelectionIndex, 1).GetEnumerator()
                End If
            Case PrintRange.CurrentPage
                ' SelectionIndex is 0-based, and GetRange takes exactly one page starting at it.
                printPagesEnumerator = New List(Of ReportPage)(inReport).GetRange(SelectionIndex, 1).GetEnumerator()
        End Select
        ' Moving to the first page here lets OnPrintPage read Current directly; an empty page set
        ' aborts the job with an exception.
        If Not printPagesEnumerator.MoveNext() Then
            Throw New Exception("")
        End If
    End Sub

    Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        ' The page is measured against the printer's Graphics before its items are drawn.
        printPagesEnumerator.Current.Measure(e.Graphics)
        renderPageForPrint(printPagesEnumerator.Current, e.Graphics)
        ' Looks one page ahead: HasMorePages is true only when another page exists, which ends the
        ' job after the last one.
        e.HasMorePages = printPagesEnumerator.MoveNext()
    End Sub

    ''' <summary>
    ''' Print rendering scales fonts by a fixed 0.96 and measures every item each time, whether or
    ''' not the item requests it.
    ''' </summary>
    Public Sub renderPageForPrint(page As ReportPage, g As Graphics)
        For Each item As IReportItem In page
            Dim stringItem As IDrawsStringItem = TryCast(item, IDrawsStringItem)
            If stringItem IsNot Nothing Then
                stringItem.ScaleFont(0.96F)
            End If
            item.Measure(g)
            item.Draw(g)
        Next
    End Sub

    ''' <summary>
    ''' Screen rendering scales fonts by 96 over the target's horizontal DPI, so at 120 DPI the
    ''' factor is 0.8, and it measures only items that report MeasureRequired.
    ''' </summary>
    Public Sub renderPage(page As ReportPage, g As Graphics)
        Dim item As IReportItem
        Dim stringItem As IDrawsStringItem
        For Each item In page
            stringItem = TryCast(item, IDrawsStringItem)
            If stringItem IsNot Nothing Then
                stringItem.ScaleFont(96.0F / g.DpiX)
            End If
            If item.MeasureRequired Then
                item.Measure(g)
            End If
            item.Draw(g)
        Next
    End Sub

    Public Sub switchToPrinter(printer As String)
        PrinterSettings.PrinterName = printer
    End Sub

    ''' <summary>
    ''' Draws the page into a bitmap twice the requested size and reduces it to width by height. For
    ''' a 100 by 150 thumbnail of an 850 by 1100 page, scale is min(200/850, 300/1100), about 0.235,
    ''' and the white page with its border covers 199 by 258 pixels.
    ''' </summary>
    Public Function generateThumbnail(page As ReportPage, width As Integer, height As Integer) As Image
        Dim largeImage As New Bitmap(THUMBNAIL_SUPERSAMPLING * width, THUMBNAIL_SUPERSAMPLING * height)
        Dim g As Graphics = Graphics.FromImage(largeImage)
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' The smaller of the two ratios keeps the page's aspect ratio, so one side may leave blank
        ' space.
        Dim scale As Single = CSng(Math.Min(THUMBNAIL_SUPERSAMPLING * width / PageSize.Width, THUMBNAIL_SUPERSAMPLING * height / PageSize.Height))
        ' One pixel is taken off each side so the border line stays inside the bitmap.
        Dim pageRectangle As New Rectangle(0, 0, CInt(scale * inPageSize.Width) - 1, CInt(scale * inPageSize.Height) - 1)
        g.FillRectangle(Brushes.White, pageRectangle)
        g.DrawSafeRectangle(Pens.Black, pageRectangle)
        ' The transform is applied after the border is drawn, so items are drawn in page units
        ' while the border is in pixels.
        g.ScaleTransform(scale, scale)
        renderPage(page, g)
        g.Dispose()

        Dim thumbnail As New Bitmap(width, height)
        g = Graphics.FromImage(thumbnail)
        g.SmoothingMode = SmoothingMode.HighQuality
        g.PixelOffsetMode = PixelOffsetMode.HighQuality
        ' Copying the whole large bitmap into the smaller rectangle performs the 2:1 reduction
        ' with high-quality filtering.
        g.DrawImage(largeImage, New Rectangle(0, 0, width, height), New Rectangle(0, 0, THUMBNAIL_SUPERSAMPLING * width, THUMBNAIL_SUPERSAMPLING * height), GraphicsUnit.Pixel)
        g.Dispose()
        largeImage.Dispose()
        Return thumbnail
    End Function

    ''' <summary>
    ''' Splits on commas and expands each part, so "1,3-5" gives 1, 3, 4, 5 in the order written.
    ''' </summary>
    Private Function parseCustomRange(rangeText As String) As List(Of Integer)
        If String.IsNullOrEmpty(rangeText) Then
            Return Nothing
        Else
            Dim pageNumbers As New List(Of Integer)
            For Each part As String In rangeText.Split(","c)
                parseRangePart(part, pageNumbers)
            Next
            Return pageNumbers
        End If
    End Function

    ''' <summary>
    ''' Adds one number for "n" and every number from first to last for "a-b". A reversed range such
    ''' as "5-3" or any text that does not parse adds nothing, and only the first two bounds of
    ''' "1-2-3" are used. Surrounding spaces are accepted by Integer.TryParse.
    ''' </summary>
    Private Sub parseRangePart(part As String, pageNumbers As List(Of Integer))
        Dim bounds As String() = part.Split("-"c)
        Dim first As Integer
        Dim last As Integer
        If Integer.TryParse(bounds(0), first) Then
            If bounds.Length = 1 Then
                pageNumbers.Add(first)
                Return
            End If
            If Integer.TryParse(bounds(1), last) AndAlso last >= first Then
                ' Enumerable.Range takes a count, so "3-5" gives a count of 3 and adds 3, 4 and 5.
                For Each pageNumber As Integer In Enumerable.Range(first, 1 + last - first)
                    pageNumbers.Add(pageNumber)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pages added to the report take on its template flag and the current context. The index is
    ''' set only when a ring set is chosen, and it is not corrected the way
    ''' setMemberContextInitFromCollection does.
    ''' </summary>
    Private Sub report_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        If e.NewItems IsNot Nothing Then
            For Each page As ReportPage In e.NewItems
                page.Template = inReport.Template
                page.Project = inProject
                If inRingSet IsNot Nothing Then
                    page.Index = inTemplateIndex
                End If
                page.Scenario = inScenario
                page.RingSet = inRingSet
                page.Blast = inBlast
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the property name tested below triggers a full context update of every page; any other
    ''' name is ignored.
    ''' </summary>
    Private Sub report_ElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of ReportPage).ElementPropertyChangedEventArgs)
        If e.PropertyName = "" Then
            setMemberContextInitFromCollection()
        End If
    End Sub

    ''' <summary>
    ''' Thrown by updatePageMeasurements when the printer settings are invalid, so callers can tell
    ''' a printer setup problem apart from other errors.
    ''' </summary>
    Public Class AegisDefaultPrinterException
        Inherits Exception

        Public Sub New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class
End Class
