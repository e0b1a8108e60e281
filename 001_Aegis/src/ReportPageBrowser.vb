' Shows a report print document's pages as a vertical, scrollable strip of thumbnails, and lets
' the user hover over and click a page to select it. Assigning Document subscribes to the
' document, its page collection and every page, and any of those notifications rebuilds or patches
' pThumbnails. pThumbnails holds page, bounds and image tuples in scrolled-content coordinates.
' Mouse handlers convert client points into content coordinates by subtracting AutoScrollPosition,
' and OnPaint applies the opposite translation. Hover changes repaint only the padded rectangle
' around a thumbnail, while selection changes repaint the whole control and raise PropertyChanged.
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports CalteNor.Components

Public Class ReportPageBrowser
    Inherits ClientPanel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Each entry pairs a page with its layout bounds and its thumbnail image. The control owns the
    ''' images and disposes them when the list is rebuilt or an entry is replaced.
    ''' </summary>
    Private pThumbnails As List(Of Tuple(Of ReportPage, System.Drawing.Rectangle, Image))

    ''' <summary>
    ''' Page under the mouse, or Nothing, and its bounds grown by pShadowSize on every side, kept so
    ''' the same area can be repaint-invalidated when the hover moves away.
    ''' </summary>
    Private pHoveredPage As ReportPage = Nothing
    Private pHoveredBounds As Drawing.Rectangle
    Private pThumbnailWidth As Integer

    ' The height of thumbnails should be set according to the page orientation.
    Private pThumbnailHeight As Integer

    ''' <summary>
    ''' Brush colour for the page numbers that OnPaint draws under thumbnails of non-template
    ''' reports.
    ''' </summary>
    Public PageNumberColor As System.Drawing.Color

    Private pDocument As ReportPrintDocument

    Private Const pMargin As Integer = 16
    ''' <summary>
    ''' Property name passed in PropertyChanged when SelectedPage changes.
    ''' </summary>
    Public Const SELECTED_PAGE_PROPERTY_IDENTIFIER As String = "SelectedPage"
    Private pSelectedPage As ReportPage = Nothing
    Private Const pShadowSize As Integer = 8


    ''' <summary>
    ''' Setting this detaches every handler from the previous document before attaching to the new
    ''' one, so pages of an old document can no longer trigger thumbnail work here.
    ''' </summary>
    Public Property Document As ReportPrintDocument
        Get
            Return pDocument
        End Get
        Set(ByVal value As ReportPrintDocument)
            If pDocument Is value Then Return
            If pDocument IsNot Nothing Then
                RemoveHandler pDocument.PropertyChanged, AddressOf pDocument_PropertyChanged
                ' The cast requires Report to be an ObservableCollection of pages; any other
                ' collection type throws InvalidCastException here.
                RemoveHandler DirectCast(pDocument.Report, ObservableCollection(Of ReportPage)).CollectionChanged, AddressOf pDocument_Report_CollectionChanged
                For Each lPage As ReportPage In pDocument.Report
                    RemoveHandler lPage.ContentsChanged, AddressOf pPage_ContentsChanged
                Next lPage
            End If
            pDocument = value
            If pDocument IsNot Nothing AndAlso pDocument.Report.Count > 0 Then
                ' The selection is reset through the field rather than the property, so no
                ' PropertyChanged is raised for this change.
                pSelectedPage = pDocument.Report.Item(0)
            Else
                pSelectedPage = Nothing
            End If
            If pDocument IsNot Nothing Then
                AddHandler pDocument.PropertyChanged, AddressOf pDocument_PropertyChanged
                AddHandler DirectCast(pDocument.Report, ObservableCollection(Of ReportPage)).CollectionChanged, AddressOf pDocument_Report_CollectionChanged
                For Each lPage As ReportPage In pDocument.Report
                    AddHandler lPage.ContentsChanged, AddressOf pPage_ContentsChanged
                Next lPage
            End If
            GenerateThumbnails()
        End Set
    End Property

    ''' <summary>
    ''' Any document property change can affect page size or contents, so the whole layout is
    ''' rebuilt.
    ''' </summary>
    Private Sub pDocument_PropertyChanged(ByVal sender As Object, ByVal e As EventArgs)
        GenerateThumbnails()
    End Sub
    ''' <summary>
    ''' Keeps the per-page subscriptions in step with the collection, removed pages are unhooked and
    ''' added ones hooked, before rebuilding the layout.
    ''' </summary>
    Private Sub pDocument_Report_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            For Each lPage As ReportPage In e.OldItems
                RemoveHandler lPage.ContentsChanged, AddressOf pPage_ContentsChanged
            Next lPage
        End If
        If e.NewItems IsNot Nothing Then
            For Each lPage As ReportPage In e.NewItems
                AddHandler lPage.ContentsChanged, AddressOf pPage_ContentsChanged
            Next lPage
        End If
        GenerateThumbnails()
    End Sub
    ''' <summary>
    ''' Disposes old images, then lays out one thumbnail per page top to bottom at x = 10, shrinking
    ''' the width in steps of 20 until the estimated stack fits the control height or the width is
    ''' no longer above 20.
    ''' </summary>
    Private Sub GenerateThumbnails()
        If pThumbnails IsNot Nothing Then
            For Each lOld As Tuple(Of ReportPage, System.Drawing.Rectangle, Image) In pThumbnails
                If lOld.Item3 IsNot Nothing Then lOld.Item3.Dispose()
            Next lOld
            pThumbnails.Clear()
        End If
        ' With no document the list stays cleared, and painting and mouse handling then do
        ' nothing.
        If pDocument Is Nothing Then Return
        pThumbnails = New List(Of Tuple(Of ReportPage, System.Drawing.Rectangle, Image))
        Dim lAspectRatio As Double = Document.PageSize.Width / Document.PageSize.Height
        ' A 0 by 0 page size gives NaN, and the layout stops with an empty list.
        If Double.IsNaN(lAspectRatio) Then Return
        pThumbnailWidth = Me.Width - 20
        ' Example: Width 220, aspect 0.75, 3 pages, Height 600. Widths 200, 180 and 160 give
        ' estimates 840, 760 and 680, all above 600, so the loop stops at 140, where the estimate
        ' is (186.67 + 10) * 3 + 10 = 600.
        While pThumbnailWidth > 20 AndAlso (pThumbnailWidth / lAspectRatio + 10) * pDocument.Report.Count + 10 > Me.Height
            pThumbnailWidth -= 20
        End While

        pThumbnailHeight = pThumbnailWidth / lAspectRatio
        ' Tops advance by thumbnail height plus pMargin. With a height of 187 the tops are 10, 213
        ' and 416, lTop ends at 619 and the scroll height is 629.
        Dim lTop As Integer = 10

        For Each lPage As ReportPage In pDocument.Report
            Dim lThumbnail As Image = pDocument.generateThumbnail(lPage, pThumbnailWidth, pThumbnailHeight)
            pThumbnails.Add(New Tuple(Of ReportPage, Drawing.Rectangle, Image)(lPage, New Drawing.Rectangle(10, lTop, pThumbnailWidth, pThumbnailHeight), lThumbnail))
            lTop += pThumbnailHeight + pMargin
        Next lPage

        ' Only a vertical scroll range is set. The thumbnails are sized from the current width, so
        ' no horizontal scrolling is needed.
        Me.AutoScrollMinSize = New Drawing.Size(0, lTop + 10)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Thumbnail size depends on the control size, so every resize regenerates all images.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
        MyBase.OnResize(eventargs)
        GenerateThumbnails()
    End Sub

    ''' <summary>
    ''' Regenerates only the changed page's image, keeping its position and bounds, so a content
    ''' change does not redo the layout.
    ''' </summary>
    Private Sub pPage_ContentsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lPage As ReportPage = DirectCast(sender, ReportPage)
        Dim lTuple As Tuple(Of ReportPage, Drawing.Rectangle, Image) = Nothing
        For i As Integer = 0 To pThumbnails.Count - 1
            If pThumbnails(i).Item1 Is lPage Then
                lTuple = pThumbnails(i)
                Exit For
            End If
        Next i

        If lTuple IsNot Nothing Then
            Dim lIndex As Integer = pThumbnails.IndexOf(lTuple)
            pThumbnails.Remove(lTuple)
            Dim lThumbnail As Image = pDocument.generateThumbnail(lPage, pThumbnailWidth, pThumbnailHeight)
            ' The new entry is inserted before the old image is disposed, so the list never refers
            ' to a disposed image.
            pThumbnails.Insert(lIndex, New Tuple(Of ReportPage, Drawing.Rectangle, Image)(lPage, lTuple.Item2, lThumbnail))
            If lTuple.Item3 IsNot Nothing Then lTuple.Item3.Dispose()
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        If pThumbnails Is Nothing Then Return
        ' AutoScrollPosition is zero or negative when scrolled, so subtracting it maps the client
        ' point into the content coordinates that the stored bounds use.
        Dim lPoint As System.Drawing.Point = New System.Drawing.Point(e.X - Me.AutoScrollPosition.X, e.Y - Me.AutoScrollPosition.Y)
        ' Thumbnails do not overlap, so the first match is the only match. A click between
        ' thumbnails leaves the selection unchanged.
        For Each lTuple As Tuple(Of ReportPage, System.Drawing.Rectangle, Image) In pThumbnails
            Dim lPageBounds As System.Drawing.Rectangle = lTuple.Item2
            If lPageBounds.Contains(lPoint) Then
                SelectedPage = lTuple.Item1
                Exit For
            End If
        Next lTuple

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If pThumbnails Is Nothing Then Return

        Dim lPoint As Drawing.Point = New System.Drawing.Point(e.X - Me.AutoScrollPosition.X, e.Y - Me.AutoScrollPosition.Y)
        ' Stays True only if the point lies over no thumbnail. In that case the old hover
        ' highlight is cleared after the loop.
        Dim lInvalidate As Boolean = True
        For Each lTuple As Tuple(Of ReportPage, System.Drawing.Rectangle, Image) In pThumbnails
            Dim lPageBounds As System.Drawing.Rectangle = lTuple.Item2
            If lPageBounds.Contains(lPoint) Then

                lInvalidate = False
                ' Still over the same page: nothing needs repainting, and because no other
                ' thumbnail can match, the loop ends with lInvalidate False.
                If pHoveredPage Is lTuple.Item1 Then Continue For

                ' We need to invalidate regions around the old pHoveredPage ckBounds before we overwrite it.
                If pHoveredPage IsNot Nothing Then
                    ' Invalidate rectangle in the co-ordinate system of this popup
                    Dim lNotHover As New Drawing.Rectangle(pHoveredBounds.X + AutoScrollPosition.X,
                                                                                           pHoveredBounds.Y + AutoScrollPosition.Y,
                                                                                           pHoveredBounds.Width + 1,
                                                                                           pHoveredBounds.Height + 1)

                    Invalidate(lNotHover)
                End If

                pHoveredPage = lTuple.Item1
                ' Matches the highlight rectangle OnPaint fills. Bounds (10, 10, 140, 187) become
                ' (2, 2, 156, 203), and the extra pixel added when invalidating covers the
                ' outline's right and bottom edges.
                pHoveredBounds = New Drawing.Rectangle(lPageBounds.X - pShadowSize, lPageBounds.Y - pShadowSize, lPageBounds.Width + (pShadowSize * 2), lPageBounds.Height + (pShadowSize * 2))
                ' Invalidate rectangle in the co-ordinate system of this popup
                Dim lHover As New Drawing.Rectangle(pHoveredBounds.X + AutoScrollPosition.X,
                                                                       pHoveredBounds.Y + AutoScrollPosition.Y,
                                                                       pHoveredBounds.Width + 1,
                                                                       pHoveredBounds.Height + 1)
                Invalidate(lHover)

                Exit Sub
            End If
        Next lTuple

        ' The mouse left the region of the control but the last tracked hovered ckBounds
        ' is not invalidated yet.
        If lInvalidate AndAlso pHoveredPage IsNot Nothing Then
            ' Invalidate rectangle in the co-ordinate system of this popup
            Dim lNotHover As New Drawing.Rectangle(pHoveredBounds.X + AutoScrollPosition.X,
                                                                       pHoveredBounds.Y + AutoScrollPosition.Y,
                                                                       pHoveredBounds.Width + 1,
                                                                       pHoveredBounds.Height + 1)

            Invalidate(lNotHover)
            pHoveredPage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Leaving the control clears any hover highlight, since no further mouse-move will arrive to
    ''' do it.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)

        If pHoveredPage IsNot Nothing Then
            ' Invalidate rectangle in the co-ordinate system of this popup
            Dim lHover As New Drawing.Rectangle(pHoveredBounds.X + AutoScrollPosition.X,
                                                                          pHoveredBounds.Y + AutoScrollPosition.Y,
                                                                          pHoveredBounds.Width + 1,
                                                                          pHoveredBounds.Height + 1)
            Invalidate(lHover)
        End If
        pHoveredPage = Nothing
    End Sub

    ''' <summary>
    ''' Assigning the same page does nothing. A change repaints the whole control, because both the
    ''' old and the new highlight must be redrawn, and then notifies listeners.
    ''' </summary>
    Public Property SelectedPage As ReportPage
        Get
            Return pSelectedPage
        End Get
        Set(ByVal value As ReportPage)
            If pSelectedPage Is value Then Exit Property
            pSelectedPage = value
            Invalidate()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SELECTED_PAGE_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        If Document Is Nothing Then
            Exit Sub
        End If

        Try
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' Shifts drawing by the scroll offset so the stored content-coordinate bounds land in
            ' the right place on screen.
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            For Each lTuple As Tuple(Of ReportPage, System.Drawing.Rectangle, Image) In pThumbnails
                Dim lPageBounds = lTuple.Item2
                Dim lPageHolder As New Drawing.Rectangle(lPageBounds.X - pShadowSize, lPageBounds.Y - pShadowSize, lPageBounds.Width + (pShadowSize * 2), lPageBounds.Height + (pShadowSize * 2))
                ' Selected or hovered pages get a gradient panel behind them with colour stops at
                ' 0, 0.3 and 1. When a page is both, the hover colours are used.
                If lTuple.Item1 Is pSelectedPage Or lTuple.Item1 Is pHoveredPage Then
                    Using lLgbrush As New System.Drawing.Drawing2D.LinearGradientBrush(lPageHolder, System.Drawing.Color.Orange, System.Drawing.Color.Yellow, 90.0F)
                        Dim cb As New System.Drawing.Drawing2D.ColorBlend()
                        If lTuple.Item1 Is pHoveredPage Then
                            cb.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(-3125), System.Drawing.Color.FromArgb(-15537), System.Drawing.Color.FromArgb(-14252)}
                        Else
                            cb.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(-3762326), System.Drawing.Color.FromArgb(-2459861), System.Drawing.Color.FromArgb(-2187929)}
                        End If

                        cb.Positions = New Single() {0.0F, 0.3F, 1.0F}
                        lLgbrush.InterpolationColors = cb
                        g.FillRectangle(lLgbrush, lPageHolder)
                        Using lPen As New Pen(If(lTuple.Item1 Is pHoveredPage, System.Drawing.Color.FromArgb(-3689340), System.Drawing.Color.FromArgb(-8426172)))
                            g.DrawSafeRectangle(lPen, lPageHolder)
                        End Using
                    End Using
                End If


                ' Draw the drop shadow
                Dim lContextIsFrameOrWindow As Boolean = pDocument.Report.Template AndAlso (lTuple.Item1.Context = IReportItem.ItemContext.Ring Or
                                                                                            lTuple.Item1.Context = IReportItem.ItemContext.Slot Or
                                                                                            (pDocument.Report.Type = Report.ReportType.ScenarioReport And
                                                                                             (lTuple.Item1.Context = IReportItem.ItemContext.RingSet Or lTuple.Item1.Context = IReportItem.ItemContext.Blast)) Or
                                                                                             pDocument.Report.Type = Report.ReportType.ProjectReport And lTuple.Item1.Context = IReportItem.ItemContext.Scenario OrElse
                                                                                            (pDocument.Report.Type = Report.ReportType.BlastReport AndAlso lTuple.Item1.Context = IReportItem.ItemContext.RingSet))

                ' Draws the sheets back to front, so the front sheet (i = 0) is painted last. Each
                ' rear sheet is shifted 3 pixels right and 3 up per step, and each sheet gets a
                ' blurred shadow offset by 6 and 4 before its white fill and black border.
                For i As Integer = If(lContextIsFrameOrWindow, 2, 0) To 0 Step -1
                    Using lGpath As New Drawing.Drawing2D.GraphicsPath()
                        lGpath.AddRectangle(New Drawing.Rectangle(lTuple.Item2.X + (i * 3) + 6, lTuple.Item2.Y - (i * 3) + 4, lTuple.Item2.Width, lTuple.Item2.Height + 2))

                        ' The path gradient runs from black at the thumbnail centre to transparent
                        ' at the edges. The bell shape concentrates the darkness away from the
                        ' border, giving a soft shadow.
                        Using pthgrBrush As New System.Drawing.Drawing2D.PathGradientBrush(lGpath)
                            pthgrBrush.CenterPoint = New Drawing.Point(lTuple.Item2.X + lTuple.Item2.Width \ 2, lTuple.Item2.Y + lTuple.Item2.Height \ 2)
                            pthgrBrush.CenterColor = Drawing.Color.Black
                            pthgrBrush.SurroundColors = New System.Drawing.Color() {Drawing.Color.Transparent}
                            pthgrBrush.SetSigmaBellShape(0.25F, 1.0F)
                            g.FillPath(pthgrBrush, lGpath)
                        End Using
                    End Using

                    Dim lBackground As New Drawing.Rectangle(lTuple.Item2.X + (i * 3), lTuple.Item2.Y - (i * 3), lTuple.Item2.Width, lTuple.Item2.Height)
                    g.FillRectangle(Brushes.White, lBackground)
                    g.DrawSafeRectangle(Drawing.Pens.Black, lBackground)
                Next i

                ' Draw the thumbnail
                g.DrawImage(lTuple.Item3, lTuple.Item2.Location)

                ' The icon badge sits at the thumbnail's bottom-right corner, overhanging it by 6
                ' pixels. A context outside the five listed cases gets no badge.
                If lContextIsFrameOrWindow Then
                    Dim lIcon As Image = Nothing
                    Select Case lTuple.Item1.Context
                        Case IReportItem.ItemContext.Scenario
                            lIcon = My.Resources.scenario_16x16
                        Case IReportItem.ItemContext.Blast
                            lIcon = My.Resources.blast_16x16
                        Case IReportItem.ItemContext.Ring
                            lIcon = My.Resources.ring_16x16
                        Case IReportItem.ItemContext.Slot
                            lIcon = My.Resources.slot_pattern_16x16
                        Case IReportItem.ItemContext.RingSet
                            lIcon = My.Resources.ring_collection_closed_16x16
                    End Select
                    If lIcon IsNot Nothing Then
                        Dim lIconBounds As New Drawing.Rectangle(lTuple.Item2.Right + 6 - lIcon.Width, lTuple.Item2.Bottom + 6 - lIcon.Height, lIcon.Width + 1, lIcon.Height + 1)
                        g.FillRectangle(Brushes.WhiteSmoke, lIconBounds)
                        g.DrawSafeRectangle(Drawing.Pens.Black, lIconBounds)
                        g.DrawImage(lIcon, lIconBounds.Location.X + 1, lIconBounds.Location.Y + 1, lIconBounds.Width - 1, lIconBounds.Height - 1)
                    End If

                End If
            Next lTuple

            ' Page numbers count from 1 in list order and are drawn just below the left edge of
            ' each thumbnail. Template reports show none.
            If Not pDocument.Report.Template Then
                ' Draw the page number below each thumbnail
                Dim lPageNumber As Integer = 0
                Using lBrush As New Drawing.SolidBrush(PageNumberColor)
                    For Each lTuple As Tuple(Of ReportPage, System.Drawing.Rectangle, Image) In pThumbnails
                        lPageNumber += 1
                        g.DrawString(lPageNumber.ToString, Font, lBrush, New Drawing.PointF(lTuple.Item2.Left - 2, lTuple.Item2.Bottom + 1))
                    Next lTuple
                End Using
            End If
        Catch e1 As OutOfMemoryException
            'Do Nothing.
        End Try
    End Sub

    ''' <summary>
    ''' Raised only by the SelectedPage setter, with SELECTED_PAGE_PROPERTY_IDENTIFIER as the
    ''' property name.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
