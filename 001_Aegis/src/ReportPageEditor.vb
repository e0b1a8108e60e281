' An interactive WinForms editor for one report page at a time: it paints the page's items scaled
' by a display factor and turns mouse, wheel and key input into selecting, moving, resizing,
' inserting, reordering, nudging and clipboard actions on them, plus panning and zooming inside
' viewport items. The selection is a list of tuples whose rectangle or point array holds pending
' geometry. Mouse moves write only that pending geometry, OnPaint shows it as a ghost image or
' dashed line, and the left-button release writes it back into the items. A mirrored observable
' collection turns selection edits into the SelectionChanged event, while PropertyChanged
' announces selection, page and insertion-mode changes. Mouse positions arrive in control pixels
' and are divided by the display scale into page units before they touch item geometry. The
' context menu is rebuilt on right-button releases outside line drawing, so its captions and
' enabled states follow the current selection.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Reflection
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports CalteNor.Components

''' <summary>
''' Raises PropertyChanged with literal strings that equal the *_PROPERTY_IDENTIFIER constants, so
''' listeners can compare against those constants.
''' </summary>
Public Class ReportPageEditor
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Within this class it is used only when a double-click on an image item opens the
    ''' screen-capture dialog.
    ''' </summary>
    Private _globalSettings As GlobalSettings
    ''' <summary>
    ''' Supplies the pages, the page size, the margin rectangle and the page rendering; any of its
    ''' property changes resizes the control through printDocument_PropertyChanged.
    ''' </summary>
    Private _printDocument As ReportPrintDocument
    ''' <summary>
    ''' Multiplier from page units to control pixels. For example, 1.5 shows a 100-unit-wide item as
    ''' 150 pixels. Mouse positions are divided by it in many places, so a zero scale would make
    ''' those divisions infinite.
    ''' </summary>
    Private _displayScale As Single
    ''' <summary>
    ''' Set on mouse press, read on every mouse move, and reset to None on release or Escape; it
    ''' decides which branch of OnMouseMove and OnMouseUp runs.
    ''' </summary>
    Private _dragOperation As DragOperation
    ''' <summary>
    ''' One entry per selected item. Item1 is the item. For rectangular items, Item2 holds the
    ''' pending bounds in page units and Item3 is Nothing. For linear items, Item2 is empty and
    ''' Item3 is a private copy of the points that drags overwrite. The items keep their real
    ''' geometry until the left release commits these values.
    ''' </summary>
    Private _selection As List(Of Tuple(Of IReportItem, Rectangle, PointF()))
    ''' <summary>
    ''' Rubber-band rectangle in page units, always normalised to a non-negative width and height;
    ''' it is drawn and used only while the drag operation is SelectRectangle.
    ''' </summary>
    Private _selectionRectangle As RectangleF
    ''' <summary>
    ''' Line currently being drawn click by click. While it is set, its last point is a rubber-band
    ''' point that follows the mouse, and presses only record a new click position.
    ''' </summary>
    Private _newLinearItem As ILinearReportItem

    ''' <summary>
    ''' The editor of the document's pages (the first page shown at full scale), sized to the page
    ''' and following the document's paper changes; its context menu is built on the given bar.
    ''' </summary>
    Public Sub New(document As ReportPrintDocument, globalSettings As GlobalSettings, contextMenuBar As DevComponents.DotNetBar.ContextMenuBar)
        InitializeComponent()
        ' User painting with optimised double buffering lets OnPaint redraw the whole page on each
        ' mouse move without flicker; Selectable lets the Focus call in OnMouseDown give this
        ' control the keyboard.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        _printDocument = document
        _globalSettings = globalSettings
        _contextMenuBar = contextMenuBar
        ' Must exist before buildContextMenu runs, because that method reads SelectedItems, which
        ' walks this list.
        _selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))
        buildContextMenu(contextMenuBar)
        _displayScale = 1
        ' The editor starts on the document's first page. The handler is attached here because the
        ' Page setter detaches from the current page before switching, so _page must already be
        ' set.
        _page = document.Report(0)
        AddHandler _page.ContentsChanged, AddressOf page_ContentsChanged
        AddHandler _printDocument.PropertyChanged, AddressOf printDocument_PropertyChanged
        ' At the initial scale of 1, the control is exactly one page unit per pixel.
        Size = New Size(_printDocument.PageSize.Width, _printDocument.PageSize.Height)
    End Sub
    ''' <summary>
    ''' Index into the dragged line's points, found by getPointIndex; it is meaningful only while
    ''' the drag operation is MovePoint, and -1 means no point was hit.
    ''' </summary>
    Private _draggedPointIndex As Integer

    ''' <summary>
    ''' Raised by the Save To Gallery menu entry; this class produces no image itself, so the
    ''' handler must do the saving.
    ''' </summary>
    Public Event SaveImageToGallery(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Carries the change arguments of SelectedItemsCollection unchanged; it is held back while
    ''' _suppressSelectionChanged is set.
    ''' </summary>
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Values 1 to 8 are the handle codes that getResizeHandle returns and also the indices into
    ''' the cursor array in OnMouseMove, so reordering or renumbering them breaks both places.
    ''' </summary>
    Private Enum DragOperation
        None = 0
        TopLeft = 1
        Top = 2
        TopRight = 3
        Right = 4
        BottomRight = 5
        Bottom = 6
        BottomLeft = 7
        Left = 8
        Move = 9
        SelectRectangle = 10
        MovePoint = 11
        Insert = 12
        Pan = 13
        SizeNewItem = 14
    End Enum

    ''' <summary>
    ''' Focus changes repaint so that drawHandle can switch the selection handles between the blue
    ''' focused colours and the grey unfocused ones.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        Me.Invalidate()
    End Sub

    Public Const INSERTION_TYPE_PROPERTY_IDENTIFIER As String = "InsertionType"
    Private _insertionType As Type
    ''' <summary>
    ''' Type to create on the next click. It needs a constructor taking an Integer, or else a
    ''' parameterless one. Rectangular types are created by a press and drag or by a plain click;
    ''' other types are created on the left release and then become the line being drawn.
    ''' </summary>
    Public Property InsertionType() As Type
        Get
            Return Me._insertionType
        End Get
        Set(ByVal value As Type)
            ' Compares Type references, so assigning the same type again raises nothing.
            If Me._insertionType Is value Then Return
            Me._insertionType = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsertionType"))
        End Set
    End Property

    Public Const INSERTION_PARAMETER_PROPERTY_IDENTIFIER As String = "InsertionParameter"
    Private _insertionParameter As Integer
    ''' <summary>
    ''' Passed to the Integer constructor of the insertion type when that constructor exists;
    ''' otherwise it has no effect.
    ''' </summary>
    Public Property InsertionParameter() As Integer
        Get
            Return Me._insertionParameter
        End Get
        Set(ByVal value As Integer)
            ' Raises PropertyChanged only when the value actually differs.
            If Me._insertionParameter = value Then Return
            Me._insertionParameter = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InsertionParameter"))
        End Set
    End Property

    Public Const SELECTED_ITEMS_PROPERTY_IDENTIFIER As String = "SelectedItems"
    ''' <summary>
    ''' Builds a fresh array in selection order on each call, so changing the array does not change
    ''' the selection; copy uses page order instead.
    ''' </summary>
    Public ReadOnly Property SelectedItems() As IReportItem()
        Get
            ' Selection order can differ from page order. For example, clicking C and then
            ' Ctrl-clicking A yields {C, A} here even if A sits below C on the page.
            Dim selected_items As New List(Of IReportItem)
            For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                selected_items.Add(pair.Item1)
            Next
            Return selected_items.ToArray()
        End Get
    End Property

    Private _selectedItemsCollection As ObservableCollectionWithElementPropertyChanged(Of IReportItem)
    ''' <summary>
    ''' Created on first access, and its change handler is attached only at that moment; every
    ''' method goes through this property rather than the field, so the handler is always in place
    ''' before any edit.
    ''' </summary>
    Public ReadOnly Property SelectedItemsCollection() As ObservableCollectionWithElementPropertyChanged(Of IReportItem)
        Get
            If Me._selectedItemsCollection Is Nothing Then
                Me._selectedItemsCollection = New ObservableCollectionWithElementPropertyChanged(Of IReportItem)
                AddHandler Me._selectedItemsCollection.CollectionChanged, AddressOf Me.selectedItemsCollection_CollectionChanged
            End If
            Return Me._selectedItemsCollection
        End Get
    End Property

    ''' <summary>
    ''' True only while a plain click replaces the selection, so listeners get the Add of the new
    ''' item without first seeing the collection emptied.
    ''' </summary>
    Private _suppressSelectionChanged As Boolean

    Public Const PAGE_PROPERTY_IDENTIFIER As String = "Page"
    Private _page As ReportPage
    ''' <summary>
    ''' The new page must not be Nothing, because its ContentsChanged event is subscribed. The
    ''' selected items are cleared from the collection while _page still refers to the old page, so
    ''' listeners see the old items leave before the switch.
    ''' </summary>
    Public Property Page() As ReportPage
        Get
            Return Me._page
        End Get
        Set(ByVal value As ReportPage)
            If Me._page Is value Then Return
            RemoveHandler Me._page.ContentsChanged, AddressOf Me.page_ContentsChanged
            Me.SelectedItemsCollection.Clear()
            Me._page = value
            AddHandler Me._page.ContentsChanged, AddressOf Me.page_ContentsChanged
            Me.Invalidate()
            ' The pending-geometry list is cleared as well, so no entry refers to an item on the
            ' old page; only the Page property change is announced here.
            Me._selection.Clear()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Page"))
        End Set
    End Property

    Private _contextMenuBar As DevComponents.DotNetBar.ContextMenuBar
    ''' <summary>
    ''' The bar's first item serves as the menu root; buildContextMenu replaces its sub-items on
    ''' each rebuild and reassigns the item fields below.
    ''' </summary>
    Friend WithEvents _contextMenu As DevComponents.DotNetBar.ButtonItem
    Private _copyMenuItem As ContextMenuItem
    Private _cutMenuItem As ContextMenuItem
    Private _pasteMenuItem As ContextMenuItem
    Private _pasteMultipleMenuItem As ContextMenuItem
    Private _lockMenuItem As ContextMenuItem
    Private _arrangeMenuItem As ContextMenuItem
    Private _deleteMenuItem As ContextMenuItem
    Private _saveToGalleryMenuItem As ContextMenuItem
    Private _panMenuItem As ContextMenuItem
    Private _viewportMenuItem As ContextMenuItem

    ''' <summary>
    ''' Measured in control pixels: getResizeHandle scales the item edges to pixels before
    ''' comparing, so the grab area stays 5 pixels wide at any display scale.
    ''' </summary>
    Private Const HANDLE_TOLERANCE As Integer = 5

    ''' <summary>
    ''' True while the Control key is held, as tracked by trackControlKeyDown and trackControlKeyUp;
    ''' it makes line points snap to regular angles around the last press.
    ''' </summary>
    Private _snapToAngle As Boolean
    ''' <summary>
    ''' Kept in control pixels, not page units; each user divides it by the display scale, and
    ''' rescaleClickStart keeps it on the same page spot when the scale changes.
    ''' </summary>
    Private _clickStart As Point 'mouse location of first click
    Private _dragStartModelCenter As PointF '2D model location under the mouse when the viewport move started
    Private _dragStartScreenLocation As PointF 'Actual 2D screen space mouse location when dragging viewport move operation started (before transforming the location to 2D model space)
    Private _panning As Boolean 'true once the viewport move has passed the drag threshold
    ''' <summary>
    ''' A clone taken when panning starts; because the live viewport moves during the drag, mouse
    ''' positions are mapped through this frozen copy so each offset is measured from the press.
    ''' </summary>
    Private _dragStartViewport As Viewport2D

    ''' <summary>
    ''' The setter does not check whether the value changed: assigning the current value still
    ''' resizes and repaints.
    ''' </summary>
    Public Property DisplayScale() As Single
        Get
            Return Me._displayScale
        End Get
        Set(ByVal value As Single)
            ' Must run before the field is overwritten, since rescaleClickStart needs the old
            ' scale to recover the page position of the stored press.
            Me.rescaleClickStart(Me._displayScale, value)
            Me._displayScale = value
            ' For example, a page 800 units wide at scale 1.25 gives a control 1000 pixels wide.
            Me.Size = New Size(CInt(Me._displayScale * Me._printDocument.PageSize.Width), CInt(Me._displayScale * Me._printDocument.PageSize.Height))
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Converts the stored press from pixels at the old scale to pixels at the new one. For
    ''' example, a press at (100, 50) with the old scale 1 and the new scale 2 becomes (200, 100).
    ''' Each step rounds to whole pixels.
    ''' </summary>
    Private Sub rescaleClickStart(ByVal old_scale As Single, ByVal new_scale As Single)
        Dim unscaled_point As New Point(Convert.ToInt32(Me._clickStart.X / old_scale), Convert.ToInt32(Me._clickStart.Y / old_scale))
        Me._clickStart = New Point(Convert.ToInt32(unscaled_point.X * new_scale), Convert.ToInt32(unscaled_point.Y * new_scale))
    End Sub

    ''' <summary>
    ''' Handles the editing shortcuts before the default key processing; returning True marks the
    ''' key as consumed, and any other key falls through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Control Or Keys.C
                Me.copy()
            Case Keys.Control Or Keys.X
                Me.cut()
            Case Keys.Control Or Keys.V
                ' The keyboard paste passes False, so pasted items keep their positions and only
                ' step aside from identical items; the menu Paste places them at the press point
                ' instead.
                Me.paste(False)
            Case Keys.Delete
                Me.DeleteSelection()
            Case Keys.Escape
                ' Writes the field directly, so no InsertionType property change is raised when
                ' Escape leaves insertion mode.
                Me._insertionType = Nothing
                Me._dragOperation = DragOperation.None
                Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))
                Me.SelectedItemsCollection.Clear()
                ' A line being drawn is already on the page from its first click, so Escape must
                ' remove it as well as forget it.
                If Me._newLinearItem IsNot Nothing Then
                    Me._page.Remove(Me._newLinearItem)
                    Me._newLinearItem = Nothing
                End If
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds every entry from scratch; OnMouseUp calls it again on right releases so that the
    ''' captured lock state and the Lock or Unlock caption match the selection at that moment.
    ''' </summary>
    Private Sub buildContextMenu(ByVal menu_bar As DevComponents.DotNetBar.ContextMenuBar)
        ' Assumes the bar's first item is a ButtonItem; CType throws if it is anything else.
        Me._contextMenu = CType(menu_bar.Items(0), DevComponents.DotNetBar.ButtonItem)
        Me._contextMenu.SubItems.Clear()

        Me._copyMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Copy, My.Resources.Resources.Clipboard_Copy)
        AddHandler Me._copyMenuItem.Click, Sub() Me.copy()
        Me._cutMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Cut, My.Resources.Resources.Clipboard_Cut)
        AddHandler Me._cutMenuItem.Click, Sub() Me.cut()
        Me._pasteMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Paste, My.Resources.Resources.Clipboard_Paste_16x16)
        AddHandler Me._pasteMenuItem.Click, Sub() Me.paste(True)
        Me._pasteMultipleMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Paste_into_multiple_pages, My.Resources.Resources.Clipboard_Paste_Multipage_16x16)
        AddHandler Me._pasteMultipleMenuItem.Click, Sub() Me.pasteMultiple(Me.Parent)

        ' True when any selected item is unlocked. For example, with two selected items of which
        ' one is locked, the entry reads Lock and a click locks both; when all are locked, it
        ' reads Unlock and unlocks them all.
        Dim lock_items As Boolean = Me.SelectedItems.Where(Function(s) Not s.LockedLocation).Count() > 0
        ' With nothing selected, the entry defaults to Lock; OnMouseUp disables it in that case
        ' anyway.
        If Me.SelectedItems.Count() = 0 Then
            lock_items = True
        End If
        Me._lockMenuItem = New ContextMenuItem(menu_bar, If(lock_items, My.Resources.UI_Strings.str_Lock, My.Resources.UI_Strings.str_Unlock), If(lock_items, My.Resources.Resources.Security_Lock_Gold_16x16, My.Resources.Resources.Security_Unlock_Gold_16x16))
        Me._lockMenuItem.BeginGroup = True
        ' The closure keeps the lock_items value from build time but applies it to whatever is
        ' selected when the entry is clicked.
        AddHandler Me._lockMenuItem.Click, Sub()
                                               For Each item As IReportItem In Me.SelectedItems
                                                   item.LockedLocation = lock_items
                                               Next
                                           End Sub

        Me._arrangeMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Arrange, My.Resources.Resources.Arrange_Bring_To_Front_16x16)
        Me._arrangeMenuItem.BeginGroup = True
        Dim bring_to_front As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Bring_To_Front, My.Resources.Resources.Arrange_Bring_To_Front_16x16)
        AddHandler bring_to_front.Click, Sub() Me.BringSelectionToFront()
        Dim bring_forward As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Bring_Forward, My.Resources.Resources.Arrange_Bring_Forward_16x16)
        AddHandler bring_forward.Click, Sub() Me.bringSelectionForward()
        Dim send_to_back As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Send_To_Back, My.Resources.Resources.Arrange_Send_To_Back_16x16)
        AddHandler send_to_back.Click, Sub() Me.SendSelectionToBack()
        Dim send_backward As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Send_Backwards, My.Resources.Resources.Arrange_Send_Backward_16x16)
        AddHandler send_backward.Click, Sub() Me.SendSelectionBackward()
        ' Shown in the order front, back, forward, backward, which differs from the order the
        ' handlers are created above.
        Me._arrangeMenuItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {bring_to_front, send_to_back, bring_forward, send_backward})

        ' The viewport entries act only on a single selected CadViewItem or SlotViewItem;
        ' OnMouseDown enables this submenu only for a right press on such an item.
        Me._viewportMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Item_Viewport)
        Me._viewportMenuItem.BeginGroup = True
        Dim scale_up As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Scale_Up)
        Dim scale_down As New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Scale_Down)
        Me._panMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Pan)
        ' Its check mark mirrors EnablePanning of the pressed viewport item; OnMouseDown sets it
        ' and EditView toggles it.
        Me._panMenuItem.Checked = False
        Me._panMenuItem.Tooltip = My.Resources.UI_Strings.str_Enable_panning_inside_of_CAD_item
        AddHandler scale_up.Click, Sub() Me.scaleUp()
        AddHandler scale_down.Click, Sub() Me.scaleDown()
        AddHandler Me._panMenuItem.Click, Sub() Me.EditView()
        Me._viewportMenuItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {scale_down, scale_up, Me._panMenuItem})

        Me._deleteMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Delete, My.Resources.Resources.Delete_16x16)
        Me._deleteMenuItem.BeginGroup = True
        AddHandler Me._deleteMenuItem.Click, Sub() Me.DeleteSelection()

        Me._saveToGalleryMenuItem = New ContextMenuItem(menu_bar, My.Resources.UI_Strings.str_Save_To_Gallery, My.Resources.Resources.Save_16x16)
        AddHandler Me._saveToGalleryMenuItem.Click, Sub() RaiseEvent SaveImageToGallery(Me, New EventArgs())

        ' Top-level order is cut, copy, paste, paste into multiple pages, arrange, viewport,
        ' delete, save to gallery, then lock.
        Me._contextMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me._cutMenuItem, Me._copyMenuItem, Me._pasteMenuItem, Me._pasteMultipleMenuItem, Me._arrangeMenuItem, Me._viewportMenuItem, Me._deleteMenuItem, Me._saveToGalleryMenuItem, Me._lockMenuItem})
    End Sub

    ''' <summary>
    ''' Any change to the current page's contents repaints the editor.
    ''' </summary>
    Private Sub page_ContentsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws in unscaled control pixels because OnPaint applies the display scale only afterwards;
    ''' the page shows white inside a dark-grey frame.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        e.Graphics.Clear(Color.White)
        e.Graphics.DrawRectangle(Pens.DarkGray, New Rectangle(0, 0, Me.Width, Me.Height))
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' From here on, every coordinate is in page units. For example, at scale 2 an item at (10,
        ' 20) is drawn at pixel (20, 40).
        e.Graphics.ScaleTransform(Me._displayScale, Me._displayScale)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Margins are drawn first so that item outlines and content paint over them.
        Me.drawMargins(e)

        Using viewport_rectangle_pen As New Pen(Color.Red)
            ' The red frame marks a viewport whose contents the mouse will pan: it appears for
            ' exactly one selected CadViewItem that has panning enabled or is in a pan drag.
            If Me.SelectedItems.Count() = 1 Then
                Dim viewport_item As CadViewItem = TryCast(Me.SelectedItems(0), CadViewItem)
                If viewport_item IsNot Nothing AndAlso (viewport_item.EnablePanning Or Me._dragOperation = DragOperation.Pan) Then
                    e.Graphics.DrawRectangle(viewport_rectangle_pen, New Rectangle(viewport_item.Location, viewport_item.Size))
                End If
            End If
        End Using

        ' Dotted outlines are drawn for every item before the document renders the page, so they
        ' show the bounds of items with empty or transparent content and lie beneath the real
        ' content.
        Using item_outline_pen As New Pen(Color.Black, 0.5F)
            item_outline_pen.DashPattern = New Single() {1, 3}
            For Each item As IReportItem In Me._page
                Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
                If rect_item IsNot Nothing Then
                    e.Graphics.DrawRectangle(item_outline_pen, New Rectangle(rect_item.Location, rect_item.Size))
                End If
                Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
                If linear_item IsNot Nothing Then
                    e.Graphics.DrawLines(item_outline_pen, linear_item.Points.ToArray())
                End If
            Next

            ' The document renders the actual page content in page units on top of the outlines.
            Me._printDocument.renderPage(Me._page, e.Graphics)

            If Me._selection.Count > 0 Then
                For Each item_rect_pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                    Dim rect_item As IRectangularReportItem = TryCast(item_rect_pair.Item1, IRectangularReportItem)
                    If rect_item IsNot Nothing Then
                        Dim rect_location As Rectangle = item_rect_pair.Item2
                        ' A preview appears only during a drag, and only when the pending
                        ' rectangle differs from the item's current bounds, so a press without
                        ' movement draws no ghost.
                        If Me._dragOperation <> DragOperation.None And New Rectangle(rect_item.Location, rect_item.Size) <> rect_location Then
                            Dim drawing_size As Size = rect_item.Size
                            ' A Bitmap cannot have a zero dimension, so an item that is zero wide
                            ' or high is rendered into a 100 by 100 image instead.
                            If drawing_size.Width = 0 Or drawing_size.Height = 0 Then
                                drawing_size = New Size(100, 100)
                            End If
                            Dim dragging_drawing As New Bitmap(drawing_size.Width, drawing_size.Height)
                            Dim dragging_graphics As Graphics = Graphics.FromImage(dragging_drawing)
                            ' Shifts the drawing so that the item's top-left corner lands at the
                            ' bitmap origin and the item draws itself exactly inside the image.
                            dragging_graphics.TranslateTransform(0 - rect_item.Location.X, 0 - rect_item.Location.Y)
                            rect_item.Draw(dragging_graphics)
                            ' Scales red, green and blue by half and adds 0.5 to each, and
                            ' replaces alpha with a constant 0.5. For example, a black pixel
                            ' becomes mid-grey at half opacity, so the preview looks pale and
                            ' see-through.
                            Dim semi_transparent_matrix As New ColorMatrix(New Single()() {
                                                             New Single() {0.5F, 0, 0, 0, 0},
                                                             New Single() {0, 0.5F, 0, 0, 0},
                                                             New Single() {0, 0, 0.5F, 0, 0},
                                                             New Single() {0, 0, 0, 0, 0},
                                                             New Single() {0.5F, 0.5F, 0.5F, 0.5F, 1}})
                            Dim dragging_attributes As New ImageAttributes
                            dragging_attributes.SetColorMatrix(semi_transparent_matrix)
                            ' Draws the item-sized image into the pending rectangle, so a resize
                            ' previews as the current rendering stretched to the new bounds.
                            e.Graphics.DrawImage(dragging_drawing, rect_location, 0, 0, drawing_size.Width, drawing_size.Height, GraphicsUnit.Pixel, dragging_attributes)
                            dragging_graphics.Dispose()
                            dragging_drawing.Dispose()
                            dragging_attributes.Dispose()
                        End If
                    End If
                    ' Pending points of a linear item are shown as a half-transparent blue dashed
                    ' line, on top of the item drawn at its committed points.
                    If TypeOf item_rect_pair.Item1 Is ILinearReportItem Then
                        Using linear_movement_emphasizing_pen As New Pen(Color.FromArgb(128, 0, 0, 255), 1.0F) With {.DashStyle = DashStyle.Dash}
                            e.Graphics.DrawLines(linear_movement_emphasizing_pen, item_rect_pair.Item3)
                        End Using
                    End If
                Next

                ' A second pass draws the handles after every preview, so no ghost image covers a
                ' handle.
                For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                    Dim rect_item As IRectangularReportItem = TryCast(pair.Item1, IRectangularReportItem)
                    If rect_item IsNot Nothing Then
                        Dim rect_item_locked As Boolean = rect_item.LockedLocation
                        ' Entries whose item is not on the page get no handles. A new rectangular
                        ' item is in this state while it is being sized, so only its ghost preview
                        ' shows.
                        If Not Me._page.Contains(pair.Item1) Then Continue For

                        Dim rect_resizable As IRectangularReportItem = rect_item
                        item_outline_pen.Color = Color.Blue
                        ' Locked items get no blue outline, and drawHandle fades their handles,
                        ' which signals that dragging them has no effect.
                        If rect_item_locked = False Then
                            e.Graphics.DrawRectangle(item_outline_pen, New Rectangle(rect_resizable.Location, rect_resizable.Size))
                        End If
                        ' Four round corner handles and four square edge-midpoint handles; the
                        ' midpoints use integer halving, so for an odd width of 101 the top handle
                        ' sits 50 units from the left edge.
                        Me.drawHandle(e.Graphics, rect_resizable.Location, True, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X + rect_resizable.Size.Width, rect_resizable.Location.Y), True, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X + rect_resizable.Size.Width, rect_resizable.Location.Y + rect_resizable.Size.Height), True, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X, rect_resizable.Location.Y + rect_resizable.Size.Height), True, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X + rect_resizable.Size.Width \ 2, rect_resizable.Location.Y), False, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X + rect_resizable.Size.Width, rect_resizable.Location.Y + rect_resizable.Size.Height \ 2), False, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X + rect_resizable.Size.Width \ 2, rect_resizable.Location.Y + rect_resizable.Size.Height), False, rect_item_locked)
                        Me.drawHandle(e.Graphics, New Point(rect_resizable.Location.X, rect_resizable.Location.Y + rect_resizable.Size.Height \ 2), False, rect_item_locked)
                        rect_resizable = Nothing
                    End If

                    ' A linear item gets one round handle on each of its points, faded when it is
                    ' locked.
                    Dim linear_item As ILinearReportItem = TryCast(pair.Item1, ILinearReportItem)
                    If linear_item IsNot Nothing Then
                        For Each handle_point As PointF In linear_item.Points
                            Me.drawHandle(e.Graphics, handle_point, True, linear_item.LockedLocation)
                        Next
                    End If
                Next
            End If
        End Using

        ' The rubber band is drawn last, in page units, with the same dotted pattern as the
        ' outlines but in blue.
        If Me._dragOperation = DragOperation.SelectRectangle Then
            Dim selected_line_pen As New Pen(Color.Blue)
            Try
                selected_line_pen.DashPattern = New Single() {1, 3}
                e.Graphics.DrawRectangle(selected_line_pen, Me._selectionRectangle.X, Me._selectionRectangle.Y, Me._selectionRectangle.Width, Me._selectionRectangle.Height)
            Finally
                selected_line_pen?.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Outlines the document's margin rectangle with a thin dotted line; it runs after the display
    ''' scale is applied, so the margins are in page units.
    ''' </summary>
    Private Sub drawMargins(ByVal e As PaintEventArgs)
        Using ms_word_margin As New Pen(Color.Black, 0.5F)
            ms_word_margin.DashPattern = New Single() {1, 3}
            Using margin_rectangle As New GraphicsPath()
                margin_rectangle.AddRectangle(Me._printDocument.MarginRectangle)
                e.Graphics.DrawPath(ms_word_margin, margin_rectangle)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws one selection handle centred on a page-unit point. The focus colours apply first, and
    ''' a locked item then overrides them with 100-alpha greys whether or not the editor has focus.
    ''' </summary>
    Private Sub drawHandle(ByVal canvas As Graphics, ByVal center_point As PointF, ByVal is_round As Boolean, Optional ByVal locked As Boolean = False)
        Try
            Dim top_color As Color = Color.LightGray
            Dim bottom_color As Color = Color.DarkGray
            If Me.Focused Then
                top_color = Color.AliceBlue
                bottom_color = Color.Blue
            End If
            If locked Then
                top_color = Color.FromArgb(100, Color.LightGray)
                bottom_color = Color.FromArgb(100, Color.DarkGray)
            End If

            ' The half-size is given in control pixels: 5 for round handles and 4 for square ones.
            ' Dividing by the display scale cancels the graphics scale transform, so handles keep
            ' a constant screen size. At scale 2, a round handle is 5 page units wide, which is 10
            ' pixels on screen.
            Dim average_diameter As Integer = If(is_round, 5, 4)
            Dim handle_rectangle As New Rectangle(CInt(center_point.X - average_diameter / Me._displayScale), CInt(center_point.Y - average_diameter / Me._displayScale), CInt(2 * average_diameter / Me._displayScale), CInt(2 * average_diameter / Me._displayScale))
            Using lgradient_brush As New LinearGradientBrush(handle_rectangle, top_color, bottom_color, 90.0F)
                Dim out_line_color As Color
                If locked Then
                    out_line_color = Color.FromArgb(100, Color.Black)
                Else
                    out_line_color = Color.Black
                End If
                Using outline As New Pen(out_line_color)
                    If is_round Then
                        canvas.FillEllipse(lgradient_brush, handle_rectangle)
                        canvas.DrawSafeEllipse(outline, handle_rectangle)
                    Else
                        canvas.FillRectangle(lgradient_brush, handle_rectangle)
                        canvas.DrawSafeRectangle(outline, handle_rectangle)
                    End If
                End Using
            End Using
        Catch ex As OutOfMemoryException
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests a control-pixel position against every item in page order and keeps the last
    ''' match, which is the item BringSelectionToFront puts at the end. For example, at scale 2 the
    ''' pixel (200, 100) is tested as page point (100, 50).
    ''' </summary>
    Private Function findItemAt(ByVal x As Integer, ByVal y As Integer) As IReportItem
        Dim click_point As New Point(CInt(x / Me._displayScale), CInt(y / Me._displayScale))
        Dim selected_item As IReportItem = Nothing
        For Each item As IReportItem In Me._page
            Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
            If rect_item IsNot Nothing Then
                Dim item_rect As New Rectangle(rect_item.Location, rect_item.Size)
                If item_rect.Contains(click_point) Then
                    selected_item = rect_item
                End If
            End If

            Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
            If linear_item IsNot Nothing Then
                ' Checks each segment between consecutive points, so a line with fewer than two
                ' points can never be hit.
                For i As Integer = 0 To linear_item.Points.Count - 2
                    Dim line As New LineSegmentF(linear_item.Points(i), linear_item.Points(i + 1))
                    ' The 5-unit tolerance is in page units rather than pixels, so the pick band
                    ' widens on screen as the display scale grows: at scale 2 it is 10 pixels.
                    If line.distanceTo(click_point) < 5 Then
                        selected_item = linear_item
                        Exit For
                    End If
                Next
            End If
        Next
        Return selected_item
    End Function

    ''' <summary>
    ''' Finds which of the eight handles lies under a control-pixel position; the result is returned
    ''' as an Integer carrying a DragOperation value, and callers cast it back. An item of Nothing
    ''' gives None.
    ''' </summary>
    Private Function getResizeHandle(ByVal item As IRectangularReportItem, ByVal x As Integer, ByVal y As Integer) As Integer
        If item Is Nothing Then Return DragOperation.None

        ' Item edges are converted to control pixels so that HANDLE_TOLERANCE is compared in
        ' pixels; the midpoints use integer halving before the scale is applied.
        Dim top As Single = item.Location.Y * Me._displayScale
        Dim bottom As Single = (item.Location.Y + item.Size.Height) * Me._displayScale
        Dim middle As Single = (item.Location.Y + item.Size.Height \ 2) * Me._displayScale
        Dim left As Single = item.Location.X * Me._displayScale
        Dim right As Single = (item.Location.X + item.Size.Width) * Me._displayScale
        Dim center As Single = (item.Location.X + item.Size.Width \ 2) * Me._displayScale
        ' Rows are checked from top to bottom, and the first row within tolerance decides the
        ' result. If the y position matches the top row but x matches none of its handles, None is
        ' returned without trying the other rows. For example, an item at (10, 20) sized 100 by 40
        ' at scale 2 has rows at 40, 80 and 120; the pixel (218, 82) falls in the middle row near
        ' the right edge (220) and gives Right.
        If Math.Abs(y - top) <= HANDLE_TOLERANCE Then
            If Math.Abs(x - left) <= HANDLE_TOLERANCE Then Return DragOperation.TopLeft
            If Math.Abs(x - center) <= HANDLE_TOLERANCE Then Return DragOperation.Top
            If Math.Abs(x - right) <= HANDLE_TOLERANCE Then Return DragOperation.TopRight
        ElseIf Math.Abs(y - middle) <= HANDLE_TOLERANCE Then
            If Math.Abs(x - left) <= HANDLE_TOLERANCE Then Return DragOperation.Left
            If Math.Abs(x - right) <= HANDLE_TOLERANCE Then Return DragOperation.Right
        ElseIf Math.Abs(y - bottom) <= HANDLE_TOLERANCE Then
            If Math.Abs(x - left) <= HANDLE_TOLERANCE Then Return DragOperation.BottomLeft
            If Math.Abs(x - center) <= HANDLE_TOLERANCE Then Return DragOperation.Bottom
            If Math.Abs(x - right) <= HANDLE_TOLERANCE Then Return DragOperation.BottomRight
        End If
        Return DragOperation.None
    End Function

    ''' <summary>
    ''' Returns the index of the first point within 5 page units of the control-pixel position, or
    ''' -1 when none is. For example, at scale 1 a point at (100, 100) and a press at (103, 104)
    ''' give 9 + 16 = 25, which still counts as a hit.
    ''' </summary>
    Private Function getPointIndex(ByVal item As ILinearReportItem, ByVal x As Integer, ByVal y As Integer) As Integer
        For i As Integer = 0 To item.Points.Count - 1
            Dim middle_point As PointF = item.Points(i)
            If Math.Pow(middle_point.X - x / Me._displayScale, 2) + Math.Pow(item.Points(i).Y - y / Me._displayScale, 2) <= 25 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Turns angle snapping on when a key event reports Control held; snapping affects only the
    ''' points of a line being drawn.
    ''' </summary>
    Private Sub trackControlKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Control Then
            Me._snapToAngle = True
        End If
    End Sub

    ''' <summary>
    ''' Turns snapping off on any key release that no longer reports Control, so releasing another
    ''' key while Control is still held leaves snapping on.
    ''' </summary>
    Private Sub trackControlKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not e.Control Then
            Me._snapToAngle = False
        End If
    End Sub

    ''' <summary>
    ''' Branches in priority order: insertion mode, then line drawing, then the rubber band, then
    ''' drags of the selection, and finally the plain hover cursor. Several branches return early,
    ''' so the order decides which feedback applies.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' While a type is armed for insertion, the cursor is a cross. Only a press that
        ' OnMouseDown turned into an Insert drag continues past here.
        If Me._insertionType IsNot Nothing Then
            Me.Cursor = Cursors.Cross
            If Me._dragOperation <> DragOperation.Insert Then Return
            Dim mouse_travel As VectorF = VectorF.FromDifferenceOf(Me._clickStart, e.Location)
            ' The 4-pixel threshold lets a plain click fall through to OnMouseUp, which creates
            ' the item at its default size instead of starting a sizing drag.
            If Not (mouse_travel.Length() > 4) Then Return

            ' The item is placed at the press point, in control pixels;
            ' createInsertionItem divides by the display scale itself. The call also makes the
            ' new item the only selection entry and clears _insertionType, so the next move
            ' takes the resize branch.
            Dim new_item As IReportItem = Me.createInsertionItem(New PointF(Me._clickStart.X, Me._clickStart.Y))
            If new_item IsNot Nothing Then
                Me._page.Add(new_item)
            End If
            ' _selection(0) is the new item, because createInsertionItem has just replaced the
            ' selection with it; the new item is on the page only while Initialize runs.
            Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
            If viewport_item IsNot Nothing Then
                viewport_item.Initialize()
            End If
            ' Removed again right away; OnMouseUp adds back any selected item that is not on the
            ' page when the sizing drag ends, so the new item is committed only on release.
            Me._page.Remove(new_item)
            ' OnMouseDown sets Insert only for rectangular types, so this switch to SizeNewItem is
            ' what hands the following moves to the resize branch below.
            If TypeOf new_item Is IRectangularReportItem Then
                Me._dragOperation = DragOperation.SizeNewItem
            End If
        ElseIf Me._newLinearItem IsNot Nothing Then
            Me.Cursor = Cursors.Cross
            If Me._snapToAngle Then
                ' The snapped point is still in control pixels, so it is divided by the display
                ' scale before it is stored.
                Dim new_point As PointF = Me.getSnappedMouseLocation(e)
                Dim add_point As New PointF(new_point.X / Me._displayScale, new_point.Y / Me._displayScale)
                Me._newLinearItem.Points.RemoveAt(Me._newLinearItem.Points.Count - 1)
                Me._newLinearItem.Points.Add(add_point)
            Else
                Me._newLinearItem.Points.RemoveAt(Me._newLinearItem.Points.Count - 1)
                Me._newLinearItem.Points.Add(New PointF(e.X / Me._displayScale, e.Y / Me._displayScale))
            End If
            Me.Invalidate()
            Return
        End If

        ' Normalises the rubber band so that it is valid whichever way the mouse went. For
        ' example, at scale 2, a press at (100, 200) and a cursor at (40, 260) give X 20, Y 100,
        ' width 30 and height 30. There is no return here, so the hover cursor logic below still
        ' runs.
        If Me._dragOperation = DragOperation.SelectRectangle Then
            Me._selectionRectangle = New RectangleF(CSng(Math.Min(Me._clickStart.X, e.X) / Me._displayScale), CSng(Math.Min(Me._clickStart.Y, e.Y) / Me._displayScale), CSng(Math.Abs(e.X - Me._clickStart.X) / Me._displayScale), CSng(Math.Abs(e.Y - Me._clickStart.Y) / Me._displayScale))
            Me.Invalidate()
        End If

        ' Drag offsets are measured from the press and converted to page units, and each move
        ' recomputes the pending geometry from the items' committed geometry. For example, at
        ' scale 2 a move of 30 pixels right gives distance_x = 15.
        If Me._selection.Count > 0 Then
            Dim distance_x As Single = (e.X - Me._clickStart.X) / Me._displayScale
            Dim distance_y As Single = (e.Y - Me._clickStart.Y) / Me._displayScale

            ' A move applies one offset to every unlocked selected item, but only to their pending
            ' entries; the items themselves move on the left release. Locked items keep whatever
            ' entry they already have.
            If Me._dragOperation = DragOperation.Move Then
                For i As Integer = 0 To Me._selection.Count - 1
                    Dim rect_item As IRectangularReportItem = TryCast(Me._selection(i).Item1, IRectangularReportItem)
                    If rect_item IsNot Nothing AndAlso Not rect_item.LockedLocation Then
                        ' The pending rectangle is recomputed from the committed location on every
                        ' move, so rounding never builds up over many moves. For example, a
                        ' location of (40, 40) with an offset of (15, -7.5) becomes (55, 32).
                        Me._selection(i) = New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, New Rectangle(CInt(rect_item.Location.X + distance_x), CInt(rect_item.Location.Y + distance_y), rect_item.Size.Width, rect_item.Size.Height), Nothing)
                    End If
                    Dim linear_item As ILinearReportItem = TryCast(Me._selection(i).Item1, ILinearReportItem)
                    If linear_item IsNot Nothing AndAlso Not linear_item.LockedLocation Then
                        For j As Integer = 0 To linear_item.Points.Count - 1
                            ' Writes into the entry's own point array, which was copied from the
                            ' item when it was selected, so the line itself stays unchanged during
                            ' the drag.
                            Me._selection(i).Item3(j) = New PointF(linear_item.Points(j).X + distance_x, linear_item.Points(j).Y + distance_y)
                        Next
                    End If
                Next
                Me.Invalidate()
                Return
            ElseIf Me._dragOperation = DragOperation.Pan AndAlso Me._selection.Count = 1 Then
                Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
                If viewport_item IsNot Nothing Then
                    ' Maps the model point under the press back to the screen through the frozen
                    ' viewport, which gives the pixel where the pan began, to measure how far the
                    ' mouse has travelled.
                    Dim start_center As PointF = Me._dragStartViewport.Model2DToScreen(Me._dragStartModelCenter)
                    ' The model-space distance between the point now under the cursor and the
                    ' point under the press, both measured through the same frozen viewport.
                    Dim model_offset As VectorF = VectorF.FromDifferenceOf(Me._dragStartViewport.ScreenTo2DModel(New PointF(e.X, e.Y)), Me._dragStartModelCenter)
                    Dim mouse_travel As VectorF = VectorF.FromDifferenceOf(start_center, e.Location)
                    ' Once the mouse has travelled more than 4 pixels, _panning stays True until
                    ' the release, so small jitter at the press never shifts the view.
                    If mouse_travel.Length() > 4 Then
                        Me._panning = True
                    End If
                    If Me._panning Then
                        ' Subtracting the offset keeps the model point that was under the press
                        ' under the cursor. For example, with a start centre of (0, 0) and an
                        ' offset of (3, -2), the new centre is (-3, 2).
                        viewport_item.ViewportCenter = Me._dragStartViewport.Center - model_offset
                        Me.Invalidate()
                        Return
                    End If
                End If
            ElseIf Me._dragOperation = DragOperation.MovePoint Then
                Dim linear_item As ILinearReportItem = CType(Me._selection(0).Item1, ILinearReportItem)
                If Not linear_item.LockedLocation Then
                    ' Moves just the grabbed point in the pending copy by the drag offset from the
                    ' point's committed position.
                    Me._selection(0).Item3(Me._draggedPointIndex) = New PointF(linear_item.Points(Me._draggedPointIndex).X + distance_x, linear_item.Points(Me._draggedPointIndex).Y + distance_y)
                    Me.Invalidate()
                End If
            ElseIf Me._dragOperation = DragOperation.None Then
                For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                    Dim rect_item As IRectangularReportItem = TryCast(pair.Item1, IRectangularReportItem)
                    If rect_item IsNot Nothing Then
                        Dim hover_position As Integer = Me.getResizeHandle(rect_item, e.X, e.Y)
                        If hover_position <> 0 Then
                            ' Indexed by the DragOperation value, so entry 0 is a placeholder that
                            ' is never used here. Diagonal corners share the NWSE or NESW cursors,
                            ' and opposite edges share the NS or WE cursors.
                            Dim mouse_cursors() As Cursor = {Cursors.AppStarting, Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW,
                                                             Cursors.SizeWE, Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE}
                            Me.Cursor = mouse_cursors(hover_position)
                            Return
                        End If
                    End If
                Next
            Else
                Dim rect_item As IRectangularReportItem = TryCast(Me._selection(0).Item1, IRectangularReportItem)
                If rect_item IsNot Nothing AndAlso Not rect_item.LockedLocation Then
                    Dim new_rectangle As Rectangle = Me._selection(0).Item2
                    ' Each case moves only the edges that the handle owns, starting from the
                    ' committed bounds. For example, TopLeft on (10, 10, 100, 50) with an offset
                    ' of (20, -5) gives (30, 5, 80, 55).
                    Select Case Me._dragOperation
                        Case DragOperation.BottomRight
                            new_rectangle = New Rectangle(rect_item.Location.X, rect_item.Location.Y, CInt(rect_item.Size.Width + distance_x), CInt(rect_item.Size.Height + distance_y))
                        Case DragOperation.Bottom
                            new_rectangle = New Rectangle(rect_item.Location.X, rect_item.Location.Y, rect_item.Size.Width, CInt(rect_item.Size.Height + distance_y))
                        Case DragOperation.BottomLeft
                            new_rectangle = New Rectangle(CInt(rect_item.Location.X + distance_x), rect_item.Location.Y, CInt(rect_item.Size.Width - distance_x), CInt(rect_item.Size.Height + distance_y))
                        Case DragOperation.Left
                            new_rectangle = New Rectangle(CInt(rect_item.Location.X + distance_x), rect_item.Location.Y, CInt(rect_item.Size.Width - distance_x), rect_item.Size.Height)
                        ' A new item is sized straight from the press point. For example, at scale
                        ' 2, a press at (200, 100) and a cursor at (300, 180) give a width of 50
                        ' and a height of 40 page units.
                        Case DragOperation.SizeNewItem
                            new_rectangle = New Rectangle(rect_item.Location.X, rect_item.Location.Y, CInt(distance_x), CInt(distance_y))
                        Case DragOperation.Top
                            new_rectangle = New Rectangle(rect_item.Location.X, CInt(rect_item.Location.Y + distance_y), rect_item.Size.Width, CInt(rect_item.Size.Height - distance_y))
                        Case DragOperation.TopRight
                            new_rectangle = New Rectangle(rect_item.Location.X, CInt(rect_item.Location.Y + distance_y), CInt(rect_item.Size.Width + distance_x), CInt(rect_item.Size.Height - distance_y))
                        Case DragOperation.Right
                            new_rectangle = New Rectangle(rect_item.Location.X, rect_item.Location.Y, CInt(rect_item.Size.Width + distance_x), rect_item.Size.Height)
                        Case DragOperation.TopLeft
                            new_rectangle = New Rectangle(CInt(rect_item.Location.X + distance_x), CInt(rect_item.Location.Y + distance_y), CInt(rect_item.Size.Width - distance_x), CInt(rect_item.Size.Height - distance_y))
                    End Select
                    ' Dragging an edge past the opposite one gives a negative size, which is
                    ' folded back into a normal rectangle. For example, X 50 with width -30
                    ' becomes X 20 with width 30.
                    If new_rectangle.Width < 0 Then
                        new_rectangle = New Rectangle(new_rectangle.X + new_rectangle.Width, new_rectangle.Y, 0 - new_rectangle.Width, new_rectangle.Height)
                    End If
                    If new_rectangle.Height < 0 Then
                        new_rectangle = New Rectangle(new_rectangle.X, new_rectangle.Y + new_rectangle.Height, new_rectangle.Width, 0 - new_rectangle.Height)
                    End If
                    Me._selection(0) = New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, new_rectangle, Nothing)
                    Me.Invalidate()
                    Return
                End If
            End If
        End If

        ' With no drag in progress, the cursor shows the move arrows over any item and the default
        ' arrow elsewhere.
        If Me._dragOperation <> DragOperation.SelectRectangle AndAlso Me.findItemAt(e.X, e.Y) IsNot Nothing Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Alt with the wheel zooms the viewport of a single selected CadViewItem or SlotViewItem;
    ''' other wheel input does nothing here.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If ModifierKeys = Keys.Alt AndAlso Me._selection.Count = 1 Then
            Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
            If viewport_item IsNot Nothing Then
                ' The zoom is exponential in the wheel delta. For example, a notch of +120 gives a
                ' factor of about 1.271, and -120 gives about 0.787, so opposite notches cancel
                ' out.
                Dim zoom_factor As Single = CSng(Math.Pow(1.002, e.Delta))
                viewport_item.Viewport.Scale *= zoom_factor
                ' The item's Scale is set inversely to the viewport scale, so zooming in lowers
                ' it.
                viewport_item.Scale = CSng(3937.007874016 / viewport_item.Viewport.Scale)
                Dim mouse_offset As VectorF = VectorF.FromDifferenceOf(viewport_item.Viewport.ScreenTo2DModel(New PointF(e.X, e.Y)), viewport_item.ViewportCenter)
                ' Shifts the centre by (factor - 1) times the offset from the centre to the model
                ' point under the cursor, which pulls the view toward the cursor when zooming in.
                ' For example, a factor of 1.271 and an offset of (10, 0) move the centre 2.71
                ' along X.
                viewport_item.ViewportCenter = viewport_item.ViewportCenter - (1.0F - zoom_factor) * mouse_offset
                ' Copies the result into Center as well, as OnMouseUp does when a pan ends.
                viewport_item.Center = viewport_item.ViewportCenter
                Me.Invalidate()
            End If
        End If
        ' Slot items zoom by the same factor but keep their centre, and only when they have a
        ' viewport.
        If ModifierKeys = Keys.Alt AndAlso Me._selection.Count = 1 Then
            Dim slot_item As SlotViewItem = TryCast(Me._selection(0).Item1, SlotViewItem)
            If slot_item IsNot Nothing AndAlso slot_item.Viewport IsNot Nothing Then
                Dim slot_zoom_factor As Single = CSng(Math.Pow(1.002, e.Delta))
                slot_item.Viewport.Scale *= slot_zoom_factor
                slot_item.Scale = CSng(3937.007874016 / slot_item.Viewport.Scale)
                Me.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps the cursor, in control pixels, to a regular angle around the last press; the result is
    ''' still in control pixels.
    ''' </summary>
    Private Function getSnappedMouseLocation(ByVal e As MouseEventArgs) As PointF
        Return GDIHelper.FindPointSnappedToRegularAngle(New Point(Convert.ToInt32(e.X), Convert.ToInt32(e.Y)), Me._clickStart)
    End Function

    ''' <summary>
    ''' The press records the click point and then decides, in order: insertion, line drawing,
    ''' grabbing a handle or point of the selection, and finally picking, selecting or panning the
    ''' item under the cursor.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Disabled on every press and enabled again below only for a right press on a single
        ' viewport or slot item; OnMouseUp keeps this state when it rebuilds the menu.
        Me._viewportMenuItem.Enabled = False
        ' Taking focus makes keyboard nudges and shortcuts reach this control and turns the
        ' handles blue.
        Me.Focus()
        ' XButton presses are ignored entirely.
        If e.Button <> MouseButtons.Left And e.Button <> MouseButtons.Right And e.Button <> MouseButtons.Middle Then Return

        ' While a line is being drawn with Control held, the press is stored at its snapped
        ' position, so the vertex that OnMouseUp adds lands on the snapped angle.
        If Me._snapToAngle AndAlso Me._newLinearItem IsNot Nothing Then
            Dim snapped_location As PointF = Me.getSnappedMouseLocation(e)
            Me._clickStart = New Point(Convert.ToInt32(snapped_location.X), Convert.ToInt32(snapped_location.Y))
        Else
            Me._clickStart = e.Location
        End If

        If Me._insertionType IsNot Nothing Then
            ' A non-rectangular type starts no drag; the left release creates it and begins line
            ' drawing.
            If Not GetType(IRectangularReportItem).IsAssignableFrom(Me._insertionType) Then Return
            Me._dragOperation = DragOperation.Insert
            Return
        End If
        ' While a line is being drawn, a press only records the click point; OnMouseUp adds the
        ' vertex.
        If Me._newLinearItem IsNot Nothing Then Return

        ' Handles and points of the current selection are tested before items, so a handle just
        ' outside an item's bounds can still be grabbed, and the first selected item with a hit
        ' wins.
        If Me._selection.Count > 0 Then
            For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                Dim selected_rect As IRectangularReportItem = TryCast(pair.Item1, IRectangularReportItem)
                If selected_rect IsNot Nothing Then
                    Dim hover_handle As Integer = Me.getResizeHandle(selected_rect, e.X, e.Y)
                    If hover_handle <> 0 Then
                        If e.Button = MouseButtons.Left Then
                            ' Only the left button starts a resize; a right or middle press on a
                            ' handle just narrows the selection to that item and returns.
                            Me._dragOperation = CType(hover_handle, DragOperation)
                        End If
                        ' A handle acts on one item, so a multi-selection is reduced to the
                        ' grabbed item and listeners are told.
                        If Me._selection.Count > 1 Then
                            Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))(New Tuple(Of IReportItem, Rectangle, PointF())() {pair})
                            Me.SelectedItemsCollection.Clear()
                            Me.SelectedItemsCollection.Add(pair.Item1)
                            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
                        End If
                        Return
                    End If
                End If
                Dim selected_linear As ILinearReportItem = TryCast(pair.Item1, ILinearReportItem)
                If selected_linear IsNot Nothing Then
                    ' A hit on one of a selected line's points starts dragging that single point
                    ' and narrows the selection to the line.
                    Me._draggedPointIndex = Me.getPointIndex(selected_linear, e.X, e.Y)
                    If Me._draggedPointIndex <> -1 Then
                        Me._dragOperation = DragOperation.MovePoint
                        Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))(New Tuple(Of IReportItem, Rectangle, PointF())() {pair})
                        Me.SelectedItemsCollection.Clear()
                        Me.SelectedItemsCollection.Add(pair.Item1)
                        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
                        Return
                    End If
                End If
            Next
        End If

        ' Nothing selected was grabbed, so the press now looks for the topmost item under the
        ' cursor.
        Dim clicked_item As IReportItem = Me.findItemAt(e.X, e.Y)
        If clicked_item Is Nothing Then
            ' A press on empty space starts the rubber band unless it is the middle button; the
            ' current selection stays until the release decides whether to replace it.
            If e.Button <> MouseButtons.Middle Then Me._dragOperation = DragOperation.SelectRectangle
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
            Me.Invalidate()
            Return
        End If

        Dim clicked_tuple As Tuple(Of IReportItem, Rectangle, PointF()) = Nothing
        Dim clicked_rect As IRectangularReportItem = TryCast(clicked_item, IRectangularReportItem)
        If clicked_rect IsNot Nothing Then
            clicked_tuple = New Tuple(Of IReportItem, Rectangle, PointF())(clicked_rect, New Rectangle(clicked_rect.Location, clicked_rect.Size), Nothing)
        End If
        Dim clicked_linear As ILinearReportItem = TryCast(clicked_item, ILinearReportItem)
        If clicked_linear IsNot Nothing Then
            clicked_tuple = New Tuple(Of IReportItem, Rectangle, PointF())(clicked_linear, New Rectangle(), clicked_linear.Points.ToArray())
        End If
        ' An item that is neither rectangular nor linear cannot be selected and ends the press
        ' here.
        If clicked_tuple Is Nothing Then Return

        ' Clicking an item that is already selected keeps the whole selection, so a plain left
        ' press on it drags every selected item together.
        If Me._selection.Where(Function(t) t.Item1 Is clicked_tuple.Item1).Count() > 0 Then
            ' The comparisons test for exactly Control or exactly Shift, so holding both together
            ' counts as neither.
            If ModifierKeys = Keys.Control Or ModifierKeys = Keys.Shift Then
                Me._selection.RemoveAll(Function(t) t.Item1 Is clicked_tuple.Item1)
                Me.SelectedItemsCollection.Remove(clicked_tuple.Item1)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
            End If
        Else
            ' A plain click replaces the selection. The clear is hidden from SelectionChanged, so
            ' listeners see only the Add of the clicked item.
            If Not (ModifierKeys = Keys.Control Or ModifierKeys = Keys.Shift) Then
                If Me._selection.Count > 0 Then
                    Me._selection.Clear()
                End If
                If Me.SelectedItemsCollection.Count > 0 Then
                    Me._suppressSelectionChanged = True
                    Me.SelectedItemsCollection.Clear()
                    Me._suppressSelectionChanged = False
                End If
            End If
            Me._selection.Add(clicked_tuple)
            Me.SelectedItemsCollection.Add(clicked_tuple.Item1)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
        End If

        ' A left press on an item starts a move, even right after a Ctrl-click removed it from the
        ' selection.
        If e.Button = MouseButtons.Left Then
            Me._dragOperation = DragOperation.Move
        End If

        ' With a single selection, the press also configures the viewport menu entries and may
        ' start panning inside a viewport item.
        If Me._selection.Count = 1 Then
            Dim viewport_item As CadViewItem = TryCast(clicked_item, CadViewItem)
            Dim slot_item As SlotViewItem = TryCast(clicked_item, SlotViewItem)
            If slot_item IsNot Nothing Then
                If e.Button = MouseButtons.Right AndAlso slot_item IsNot Nothing Then
                    Me._viewportMenuItem.Enabled = True
                End If
                ' Slot items have no pan mode, so the pan entry is hidden for them.
                Me._panMenuItem.Visible = False
            End If
            If viewport_item IsNot Nothing Then
                If e.Button = MouseButtons.Right Then
                    If viewport_item IsNot Nothing Then
                        Me._viewportMenuItem.Enabled = True
                    End If
                End If
                If viewport_item IsNot Nothing Then
                    ' The pan entry is shown checked according to the item's own panning flag, so
                    ' EditView can toggle it.
                    Me._panMenuItem.Checked = viewport_item.EnablePanning
                    Me._panMenuItem.Visible = True
                End If
                ' Panning starts on a middle press with Alt held, or on any middle press when the
                ' item has panning enabled.
                If (e.Button = MouseButtons.Middle AndAlso ModifierKeys = Keys.Alt) OrElse (e.Button = MouseButtons.Middle AndAlso viewport_item IsNot Nothing AndAlso viewport_item.EnablePanning) Then
                    ' These are exact runtime type comparisons, so subclasses of RingViewItem or
                    ' AbstractStopeViewItem skip these centring checks. A ring view centred on its
                    ' ring, or a stope view with automatic centring, cannot be panned.
                    If viewport_item.GetType() Is GetType(RingViewItem) Then
                        If CType(viewport_item, RingViewItem).IsViewCenteredOnRing Then Return
                    ElseIf viewport_item.GetType() Is GetType(AbstractStopeViewItem) AndAlso CType(viewport_item, AbstractStopeViewItem).AutomaticCenter <> 0 Then
                        Return
                    End If
                    Me._dragOperation = DragOperation.Pan
                    Me._panning = False
                    ' The viewport is cloned so that the mapping during the drag stays fixed while
                    ' the live viewport centre changes.
                    Me._dragStartViewport = viewport_item.Viewport.Clone()
                    Me._dragStartModelCenter = viewport_item.Viewport.ScreenTo2DModel(New PointF(e.X, e.Y))
                    Me._dragStartScreenLocation = New PointF(e.X, e.Y)
                End If
            End If
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Empties both the pending-geometry list and the mirrored collection, but raises no
    ''' SelectedItems property change.
    ''' </summary>
    Public Sub ClearSelection()
        Me._selection.Clear()
        Me.SelectedItemsCollection.Clear()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Replaces the selection with those of the given items that are on the current page and
    ''' ignores the rest. Each entry is built as in OnMouseDown: bounds for rectangular items and a
    ''' point copy for linear ones. No SelectedItems property change is raised.
    ''' </summary>
    Public Sub SelectItems(ByVal items As IEnumerable(Of IReportItem))
        Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))
        Me.SelectedItemsCollection.Clear()
        For Each item As IReportItem In items
            If Me._page.Contains(item) Then
                Dim selection_entry As Tuple(Of IReportItem, Rectangle, PointF()) = Nothing
                Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
                If rect_item IsNot Nothing Then
                    selection_entry = New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, New Rectangle(rect_item.Location, rect_item.Size), Nothing)
                End If
                Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
                If linear_item IsNot Nothing Then
                    selection_entry = New Tuple(Of IReportItem, Rectangle, PointF())(linear_item, New Rectangle(), linear_item.Points.ToArray())
                End If
                Me._selection.Add(selection_entry)
                Me.SelectedItemsCollection.Add(selection_entry.Item1)
            End If
        Next
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Handles right releases first (finishing a line or opening the menu), then ends a pan on a
    ''' left or middle release, and finally commits, inserts or adds a line point on a left release.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)

        If e.Button = MouseButtons.Right Then
            ' A right release finishes the line being drawn and drops its rubber-band point.
            If Me._newLinearItem IsNot Nothing Then
                Me._newLinearItem.Points.RemoveAt(Me._newLinearItem.Points.Count - 1)
                ' The line is discarded when it has fewer than two points, or when it wants a
                ' fixed count and does not have it. For example, with a desired count of 3, two
                ' clicks leave the points p1, p2 and the rubber band; after the rubber band is
                ' removed, 2 points remain, so the line is removed from the page.
                If Me._newLinearItem.Points.Count < 2 OrElse (Me._newLinearItem.DesiredNumberOfPoints > 0 And Not Me._newLinearItem.DesiredNumberOfPoints = Me._newLinearItem.Points.Count) Then
                    Me._page.Remove(Me._newLinearItem)
                Else
                    Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))(New Tuple(Of IReportItem, Rectangle, PointF())() {New Tuple(Of IReportItem, Rectangle, PointF())(Me._newLinearItem, New Rectangle(), Me._newLinearItem.Points.ToArray())})
                    Me.SelectedItemsCollection.Clear()
                    Me.SelectedItemsCollection.Add(Me._newLinearItem)
                End If
                Me._newLinearItem = Nothing
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
            Else
                ' A right release during a drag, such as a rubber band started by a right press on
                ' empty space, ends it and clears the selection, so right-clicking empty space
                ' deselects everything.
                If Me._dragOperation <> DragOperation.None Then
                    Me._dragOperation = DragOperation.None
                    Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))
                    Me.SelectedItemsCollection.Clear()
                    Me.Invalidate()
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
                End If
                ' Rebuilt on every right release, so the Lock/Unlock caption and the closures
                ' reflect the current selection. The _viewportMenuItem created here keeps the
                ' enabled state, and the pan entry the check and visibility, set by the press.
                Dim viewport_enabled As Boolean = Me._viewportMenuItem.Enabled
                Dim pan_checked As Boolean = Me._panMenuItem.Checked
                Dim pan_visible As Boolean = Me._panMenuItem.Visible
                Me.buildContextMenu(Me._contextMenuBar)
                Me._viewportMenuItem.Enabled = viewport_enabled
                Me._panMenuItem.Checked = pan_checked
                Me._panMenuItem.Visible = pan_visible
                ' Everything except the two paste entries and the viewport entry is enabled
                ' exactly when something is selected.
                Dim selection_menu_items() As ContextMenuItem = {Me._copyMenuItem, Me._cutMenuItem, Me._arrangeMenuItem, Me._deleteMenuItem, Me._saveToGalleryMenuItem, Me._lockMenuItem}
                For Each menu_item As ContextMenuItem In selection_menu_items
                    menu_item.Enabled = Me._selection.Count > 0
                Next
                ' The menu opens at the release point converted to screen coordinates. The press
                ' that preceded it set _clickStart, which the menu Paste uses as the paste
                ' location.
                Me._contextMenu.Popup(Me.PointToScreen(e.Location))
            End If
        End If

        ' Nothing below handles the right button.
        If e.Button <> MouseButtons.Left And e.Button <> MouseButtons.Middle Then Return

        ' Ending a pan stores the final viewport centre as the item's Center.
        If Me._dragOperation = DragOperation.Pan Then
            If e.Button = MouseButtons.Middle Or e.Button = MouseButtons.Left Then
                Me._dragOperation = DragOperation.None
                Me._panning = False
                ' Pan mode is entered only with one selected CadViewItem, so this cast matches the
                ' press that started it.
                Dim viewport_item As CadViewItem = CType(Me._selection(0).Item1, CadViewItem)
                viewport_item.Center = viewport_item.ViewportCenter
                Me.Invalidate()
            End If
        End If

        ' Only the left button commits drags, inserts items or adds line points.
        If e.Button <> MouseButtons.Left Then Return

        ' Every drag except Insert ends here; an Insert press that never moved 4 pixels falls to
        ' the insertion branch below.
        If Me._dragOperation <> DragOperation.None And Not Me._dragOperation = DragOperation.Insert Then
            If Me._dragOperation = DragOperation.SelectRectangle Then
                ' Without Control the rubber band replaces the selection; with Control it adds to
                ' it, and already-selected items are skipped.
                If ModifierKeys <> Keys.Control Then
                    Me._selection.Clear()
                    Me.SelectedItemsCollection.Clear()
                End If
                For Each item As IReportItem In Me._page
                    Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
                    ' A rectangular item is picked only when it lies fully inside the band, not
                    ' when it merely overlaps it.
                    If rect_item IsNot Nothing AndAlso Me._selectionRectangle.Contains(New RectangleF(rect_item.Location, rect_item.Size)) AndAlso Not Me._selection.Exists(Function(t) t.Item1 Is rect_item) Then
                        Me._selection.Add(New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, New Rectangle(rect_item.Location, rect_item.Size), Nothing))
                        Me.SelectedItemsCollection.Add(rect_item)
                    End If
                    Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
                    ' A linear item is picked only when every one of its points is inside the
                    ' band.
                    If linear_item IsNot Nothing Then
                        Dim all_points_inside As Boolean = True
                        For Each point_location As PointF In linear_item.Points
                            If Not Me._selectionRectangle.Contains(point_location) Then
                                all_points_inside = False
                                Exit For
                            End If
                        Next
                        If all_points_inside AndAlso Not Me._selection.Exists(Function(t) t.Item1 Is linear_item) Then
                            Me._selection.Add(New Tuple(Of IReportItem, Rectangle, PointF())(linear_item, New Rectangle(), linear_item.Points.ToArray()))
                            Me.SelectedItemsCollection.Add(linear_item)
                        End If
                    End If
                    ' Raised once per page item, inside the loop, rather than once after the whole
                    ' band has been applied.
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
                Next
                ' The band size is zeroed so that a later rubber band does not start from the old
                ' rectangle.
                Me._selectionRectangle.Width = 0
                Me._selectionRectangle.Height = 0
            Else
                ' Writes each pending rectangle or point set back into its item; for locked items
                ' the entry still holds the committed geometry, so nothing changes.
                For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                    If Not Me._page.Contains(pair.Item1) Then
                        ' A newly inserted rectangular item was removed from the page during
                        ' sizing and is added back here, at its final bounds.
                        Me._page.Add(pair.Item1)
                    End If
                    Dim rect_item As IRectangularReportItem = TryCast(pair.Item1, IRectangularReportItem)
                    If rect_item IsNot Nothing Then
                        rect_item.Location = pair.Item2.Location
                        rect_item.Size = pair.Item2.Size
                        Dim viewport_item As CadViewItem = TryCast(rect_item, CadViewItem)
                        If viewport_item IsNot Nothing Then
                            ' A resized viewport item recomputes its scale from the new bounds.
                            viewport_item.UpdateScale()
                        End If
                    End If
                    Dim linear_item As ILinearReportItem = TryCast(pair.Item1, ILinearReportItem)
                    If linear_item IsNot Nothing Then
                        linear_item.Points.Clear()
                        For Each point_location As PointF In pair.Item3
                            linear_item.Points.Add(point_location)
                        Next
                    End If
                Next
            End If
            Me._dragOperation = DragOperation.None
            Me.Invalidate()
        ElseIf Me._insertionType IsNot Nothing Then
            Dim new_item As IReportItem = Me.createInsertionItem(Me._clickStart)
            If new_item IsNot Nothing Then
                Me._page.Add(new_item)
            End If
            Dim new_viewport_item As CadViewItem = TryCast(new_item, CadViewItem)
            If new_viewport_item IsNot Nothing Then
                new_viewport_item.Initialize()
            End If
            ' A new drawing-scale item takes the Scale of the first viewport item on the page, if
            ' there is one.
            If TypeOf new_item Is DrawingScaleReportItem Then
                For Each item As IReportItem In Me._page
                    Dim viewport_item As CadViewItem = TryCast(item, CadViewItem)
                    If viewport_item IsNot Nothing Then
                        CType(new_item, DrawingScaleReportItem).Scale = viewport_item.Scale
                        Exit For
                    End If
                Next
            End If
            Me._dragOperation = DragOperation.None
            Me.Invalidate()
        ElseIf Me._newLinearItem IsNot Nothing Then
            Me._newLinearItem.Points.RemoveAt(Me._newLinearItem.Points.Count - 1)
            Me._newLinearItem.Points.Add(New PointF(Me._clickStart.X / Me._displayScale, Me._clickStart.Y / Me._displayScale))
            ' The line finishes when a desired count is set and reached. For example, with a
            ' desired count of 2, the first click creates [A, A']; the next click at B replaces A'
            ' with B, which gives 2 points and ends drawing. With no desired count, only a right
            ' release finishes the line.
            If Me._newLinearItem.DesiredNumberOfPoints > 0 And Me._newLinearItem.Points.Count = Me._newLinearItem.DesiredNumberOfPoints Then
                If TypeOf Me._newLinearItem Is DimensionReportItem2 Then
                    Dim dimension_item As DimensionReportItem2 = CType(Me._newLinearItem, DimensionReportItem2)
                    For Each item As IReportItem In Me.Page
                        If TypeOf item Is CadViewItem Then
                            Dim view_scale As Single = CType(item, CadViewItem).Scale
                            ' A dimension item takes the scale of the first viewport item whose
                            ' scale is positive; zero or negative scales are skipped.
                            If view_scale > 0 Then
                                dimension_item.Scale = view_scale
                                Exit For
                            End If
                        End If
                    Next
                End If
                Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))(New Tuple(Of IReportItem, Rectangle, PointF())() {New Tuple(Of IReportItem, Rectangle, PointF())(Me._newLinearItem, New Rectangle(), Me._newLinearItem.Points.ToArray())})
                Me.SelectedItemsCollection.Clear()
                Me.SelectedItemsCollection.Add(Me._newLinearItem)
                Me._newLinearItem = Nothing
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
            Else
                ' The line is not finished yet, so a fresh rubber-band point is added for the next
                ' segment to follow.
                Me._newLinearItem.Points.Add(New PointF(Me._clickStart.X / Me._displayScale, Me._clickStart.Y / Me._displayScale))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates an instance of InsertionType at a control-pixel position. It selects rectangular
    ''' items at a default size, starts line drawing for linear ones, stamps the page index and
    ''' disarms insertion mode.
    ''' </summary>
    Private Function createInsertionItem(ByVal insertion_point As PointF) As IReportItem
        ' The Integer constructor is preferred so that InsertionParameter reaches the item;
        ' otherwise the parameterless constructor is used.
        Dim new_item_constructor As ConstructorInfo = Me._insertionType.GetConstructor(New Type() {GetType(Integer)})
        Dim new_item As IReportItem = Nothing
        If new_item_constructor IsNot Nothing Then
            new_item = CType(new_item_constructor.Invoke(New Object() {Me._insertionParameter}), IReportItem)
        Else
            new_item_constructor = Me._insertionType.GetConstructor(New Type() {})
            new_item = CType(new_item_constructor.Invoke(Nothing), IReportItem)
        End If

        Dim new_rectangle_item As IRectangularReportItem = TryCast(new_item, IRectangularReportItem)
        If new_rectangle_item IsNot Nothing Then
            ' The position is divided by the display scale here, so callers must pass control
            ' pixels. For example, at scale 2 a press at (200, 100) places the item at (100, 50).
            new_rectangle_item.Location = New Point(CInt(insertion_point.X / Me._displayScale), CInt(insertion_point.Y / Me._displayScale))
            ' The default size is 100 by 100; angle displays get 160 by 160 and drawing-scale
            ' items get 320 by 50.
            new_rectangle_item.Size = New Size(100, 100)
            If TypeOf new_rectangle_item Is AngleDisplayReportItem Then
                new_rectangle_item.Size = New Size(160, 160)
            End If
            If TypeOf new_rectangle_item Is DrawingScaleReportItem Then
                new_rectangle_item.Size = New Size(320, 50)
            End If
            ' The new rectangular item becomes the sole selection, with pending bounds equal to
            ' its own, which OnMouseMove relies on when it reads _selection(0).
            Me._selection = New List(Of Tuple(Of IReportItem, Rectangle, PointF()))(New Tuple(Of IReportItem, Rectangle, PointF())() {New Tuple(Of IReportItem, Rectangle, PointF())(new_rectangle_item, New Rectangle(new_rectangle_item.Location, new_rectangle_item.Size), Nothing)})
            Me.SelectedItemsCollection.Clear()
            Me.SelectedItemsCollection.Add(new_rectangle_item)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
        End If

        Dim new_linear_item As ILinearReportItem = TryCast(new_item, ILinearReportItem)
        If new_linear_item IsNot Nothing Then
            ' Two identical points: the first is the line's anchor and the second is the
            ' rubber-band point that OnMouseMove moves.
            new_linear_item.Points.Add(New PointF(insertion_point.X / Me._displayScale, insertion_point.Y / Me._displayScale))
            new_linear_item.Points.Add(New PointF(insertion_point.X / Me._displayScale, insertion_point.Y / Me._displayScale))
            Me._newLinearItem = new_linear_item
        End If
        ' The item is tagged with the current page's index whichever kind it is.
        new_item.Index = Me._page.Index
        ' Writes the field directly, so one armed type creates one item and no InsertionType
        ' property change is raised.
        Me._insertionType = Nothing
        Return new_item
    End Function

    ''' <summary>
    ''' Toggles panning on the single selected viewport item, taking the menu's check mark as the
    ''' current state, and then flips the check mark.
    ''' </summary>
    Public Sub EditView()
        If Me._selection.Count <> 1 Then Return
        Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
        If viewport_item IsNot Nothing Then
            If Me._panMenuItem.Checked Then
                viewport_item.EnablePanning = False
            Else
                viewport_item.EnablePanning = True
            End If
        End If
        Me._panMenuItem.Checked = Not Me._panMenuItem.Checked
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Sets the item's scale relative to its viewport ratio. For example, a CadViewItem at ratio
    ''' 500 gets Scale 450, while a slot item at ratio 20 gets 19. scaleUp mirrors this with +50 and
    ''' +1.
    ''' </summary>
    Public Sub scaleDown()
        If Me._selection.Count <> 1 Then Return
        Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
        If viewport_item IsNot Nothing Then
            Dim ratio As Single = viewport_item.Viewport.Ratio
            viewport_item.Scale = ratio - 50
        End If
        Dim slot_item As SlotViewItem = TryCast(Me._selection(0).Item1, SlotViewItem)
        If slot_item IsNot Nothing AndAlso slot_item.Viewport IsNot Nothing Then
            Dim slot_ratio As Single = slot_item.Viewport.Ratio
            slot_item.Scale = slot_ratio - 1
        End If
    End Sub

    Public Sub scaleUp()
        If Me._selection.Count <> 1 Then Return
        Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
        If viewport_item IsNot Nothing Then
            Dim ratio As Single = viewport_item.Viewport.Ratio
            viewport_item.Scale = ratio + 50
        End If
        Dim slot_item As SlotViewItem = TryCast(Me._selection(0).Item1, SlotViewItem)
        If slot_item IsNot Nothing AndAlso slot_item.Viewport IsNot Nothing Then
            Dim slot_ratio As Single = slot_item.Viewport.Ratio
            slot_item.Scale = slot_ratio + 1
        End If
    End Sub

    ''' <summary>
    ''' Removes every selected item from the page and empties both selection stores; the mirrored
    ''' collection is cleared first, so listeners hear of the deselection before the removals.
    ''' </summary>
    Public Sub DeleteSelection()
        Me.SelectedItemsCollection.Clear()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Me._page.Remove(pair.Item1)
        Next
        Me._selection.Clear()
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
    End Sub

    ''' <summary>
    ''' Moves the selected items to the end of the page one by one, in selection order, so the last
    ''' one in the selection ends up frontmost. For example, page [A, B, C] with selection [A, B]
    ''' becomes [C, A, B].
    ''' </summary>
    Public Sub BringSelectionToFront()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Dim item_index As Integer = Me._page.IndexOf(pair.Item1)
            Me._page.Move(item_index, Me._page.Count - 1)
        Next
    End Sub

    ''' <summary>
    ''' Moves each selected item to index 0 in selection order, so the last one in the selection
    ''' ends up backmost. For example, page [A, B, C] with selection [B, C] becomes [C, B, A].
    ''' </summary>
    Public Sub SendSelectionToBack()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Dim item_index As Integer = Me._page.IndexOf(pair.Item1)
            Me._page.Move(item_index, 0)
        Next
    End Sub

    ''' <summary>
    ''' Moves each selected item one step toward the end of the page, unless it is already last. For
    ''' example, page [A, B, C] with selection [A] becomes [B, A, C].
    ''' </summary>
    Public Sub bringSelectionForward()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Dim item_index As Integer = Me._page.IndexOf(pair.Item1)
            If item_index < Me._page.Count - 1 Then
                Me._page.Move(item_index, item_index + 1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves each selected item one step toward the start of the page, unless it is already first.
    ''' </summary>
    Public Sub SendSelectionBackward()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Dim item_index As Integer = Me._page.IndexOf(pair.Item1)
            If item_index > 0 Then
                Me._page.Move(item_index, item_index - 1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies first and then removes the selected items from the page; no SelectedItems property
    ''' change is raised.
    ''' </summary>
    Public Sub cut()
        Me.copy()
        For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
            Me._page.Remove(pair.Item1)
        Next
        Me._selection.Clear()
        Me.SelectedItemsCollection.Clear()
    End Sub

    ''' <summary>
    ''' Puts the selected items on the clipboard in page order, so a later paste keeps their
    ''' stacking.
    ''' </summary>
    Public Sub copy()
        Me.getSelectedItemsWithCorrectZOrder().CopyToClipboard(Me.Handle)
    End Sub

    ''' <summary>
    ''' Walks the page and keeps the items that are selected, so the result follows page order
    ''' rather than selection order. For example, page [A, B, C] with selection [C, A] yields [A,
    ''' C].
    ''' </summary>
    Public Function getSelectedItemsWithCorrectZOrder() As ReportItemCollection
        Dim ordered_items As New ReportItemCollection
        For Each item As IReportItem In Me._page
            For Each pair As Tuple(Of IReportItem, Rectangle, PointF()) In Me._selection
                If pair.Item1 Is item Then
                    ordered_items.Add(item)
                    Exit For
                End If
            Next
        Next
        Return ordered_items
    End Function

    ''' <summary>
    ''' Shifts pasted items so that their anchor, the rectangle location or line point nearest the
    ''' page origin, lands on the target point. For example, anchors at (50, 40), (30, 90) and (70,
    ''' 20) lie about 64.0, 94.9 and 72.8 from the origin, so (50, 40) is chosen, and a target of
    ''' (200, 100) moves every item by (150, 60).
    ''' </summary>
    Private Sub offsetItemsToLocation(ByVal target_location As Point, ByRef items As ReportItemCollection)
        Dim closest_distance As Double = Double.PositiveInfinity
        Dim closest_point As Point = Nothing
        Dim origin As New Point(0, 0)
        For Each item As IReportItem In items
            Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
            ' The <= comparison means that a later anchor at an equal distance replaces the
            ' earlier one.
            If rect_item IsNot Nothing AndAlso Distances.DistanceBetween(rect_item.Location, origin) <= closest_distance Then
                closest_distance = Math.Min(Distances.DistanceBetween(rect_item.Location, origin), closest_distance)
                closest_point = rect_item.Location
            End If
            Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
            If linear_item IsNot Nothing Then
                For Each point_location As PointF In linear_item.Points
                    If Distances.DistanceBetween(point_location, origin) <= closest_distance Then
                        closest_distance = Math.Min(Distances.DistanceBetween(point_location, origin), closest_distance)
                        closest_point = New Point(CInt(point_location.X), CInt(point_location.Y))
                    End If
                Next
            End If
        Next

        ' With no rectangular or linear items, closest_point stays at (0, 0) and the offset equals
        ' the target itself.
        Dim offset As New Point(target_location.X - closest_point.X, target_location.Y - closest_point.Y)
        For Each item As IReportItem In items
            Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
            If rect_item IsNot Nothing Then
                rect_item.Location = New Point(rect_item.Location.X + offset.X, rect_item.Location.Y + offset.Y)
            End If
            Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
            If linear_item IsNot Nothing Then
                Dim moved_points As New List(Of PointF)
                For Each point_location As PointF In linear_item.Points
                    moved_points.Add(New PointF(point_location.X + offset.X, point_location.Y + offset.Y))
                Next
                linear_item.Points.Clear()
                For Each moved_point As PointF In moved_points
                    linear_item.Points.Add(moved_point)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves pasted items 25 units right and down when they would sit exactly on an existing item.
    ''' Rectangles are compared by location and lines by an identical point sequence. Each pasted
    ''' item joins the comparison lists, so later pasted items are tested against it too.
    ''' </summary>
    Private Sub offsetDuplicateItems(ByRef items As ReportItemCollection)
        Dim rectangular_items As New List(Of IReportItem)
        rectangular_items.AddRange(Me.Page.Where(Function(x) TypeOf x Is IRectangularReportItem))
        Dim linear_items As New List(Of IReportItem)
        linear_items.AddRange(Me.Page.Where(Function(x) TypeOf x Is ILinearReportItem))

        For Each item As IReportItem In items
            Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
            If rect_item IsNot Nothing Then
                For Each existing_rect As IRectangularReportItem In rectangular_items
                    If rect_item.Location = existing_rect.Location Then
                        ' Pasted rectangles never push each other, because the items being pasted
                        ' are excluded. A shifted rectangle keeps being compared against the rest
                        ' of the list and can shift again. For example, copies at (10, 10) next to
                        ' page items at (10, 10) and then (35, 35) end at (60, 60).
                        If Not items.Contains(existing_rect) Then
                            rect_item.Location = New Point(rect_item.Location.X + 25, rect_item.Location.Y + 25)
                        End If
                    End If
                Next
                rectangular_items.Add(rect_item)
            End If
            Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
            If linear_item IsNot Nothing AndAlso linear_item.Points.Count > 1 Then
                For Each existing_linear As ILinearReportItem In linear_items
                    ' Lines have no such exclusion, so a pasted line identical to one pasted just
                    ' before it is also shifted.
                    If existing_linear.Points.Count >= 2 AndAlso linear_item.Points.SequenceEqual(existing_linear.Points) Then
                        Dim moved_points As New List(Of PointF)
                        For Each point_location As PointF In linear_item.Points
                            moved_points.Add(New PointF(point_location.X + 25, point_location.Y + 25))
                        Next
                        linear_item.Points.Clear()
                        For Each moved_point As PointF In moved_points
                            linear_item.Points.Add(moved_point)
                        Next
                    End If
                Next
                linear_items.Add(linear_item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' With the menu Paste, the items are placed at the right-press point in page units; with the
    ''' keyboard paste, they keep their positions and only step aside from identical items. Either
    ''' way, they are added, renumbered and become the new selection.
    ''' </summary>
    Public Sub paste(ByVal use_mouse_location As Boolean)
        Dim pasted_items As ReportItemCollection = ReportItemCollection.FromClipboard(Me.Handle)
        If use_mouse_location Then
            Me.offsetItemsToLocation(New Point(CInt(Me._clickStart.X / Me._displayScale), CInt(Me._clickStart.Y / Me._displayScale)), pasted_items)
        Else
            Me.offsetDuplicateItems(pasted_items)
        End If
        Me.Page.AddRange(pasted_items)
        ' Renumbers the page's item indices after the new items have been added.
        Me.Page.SetPageItemIndices()
        Me._selection.Clear()
        Me.SelectedItemsCollection.Clear()
        For Each item As IReportItem In pasted_items
            Dim rect_item As IRectangularReportItem = TryCast(item, IRectangularReportItem)
            If rect_item IsNot Nothing Then
                Me._selection.Add(New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, New Rectangle(rect_item.Location, rect_item.Size), Nothing))
                If Not Me.SelectedItemsCollection.Contains(rect_item) Then
                    Me.SelectedItemsCollection.Add(rect_item)
                End If
            End If
            Dim linear_item As ILinearReportItem = TryCast(item, ILinearReportItem)
            If linear_item IsNot Nothing Then
                Me._selection.Add(New Tuple(Of IReportItem, Rectangle, PointF())(linear_item, New Rectangle(), linear_item.Points.ToArray()))
                If Not Me.SelectedItemsCollection.Contains(linear_item) Then
                    Me.SelectedItemsCollection.Add(linear_item)
                End If
            End If
        Next
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedItems"))
    End Sub

    ''' <summary>
    ''' Opens a page chooser without blocking and disables the editor until the chooser closes. On
    ''' OK, the clipboard contents are added to every chosen page, which can include the page being
    ''' edited.
    ''' </summary>
    Public Sub pasteMultiple(ByVal parent As System.Windows.Forms.Control)
        Dim pages As New List(Of ReportPage)(Me._printDocument.Report)
        Dim page_selector As New SelectReportPages(pages)
        page_selector.TopMost = True
        Me.Enabled = False
        AddHandler page_selector.FormClosed, Sub()
                                                 If page_selector.DialogResult = DialogResult.OK Then
                                                     pages = page_selector.SelectedPages
                                                     If pages Is Nothing OrElse pages.Count = 0 Then
                                                         Me.Enabled = True
                                                         Return
                                                     End If
                                                     Dim clipboard_items As ReportItemCollection = ReportItemCollection.FromClipboard(Me.Handle)
                                                     For Each target_page As ReportPage In pages
                                                         ' Each page gets its own clone, so no two pages
                                                         ' share item instances.
                                                         Dim page_items As ReportItemCollection = clipboard_items.Clone()
                                                         target_page.AddRange(page_items)
                                                         target_page.SetPageItemIndices()
                                                     Next
                                                 End If
                                                 Me.Enabled = True
                                             End Sub
        page_selector.Show(parent)
    End Sub

    ''' <summary>
    ''' Opens the editor that matches the double-clicked item type: a modal table editor, a custom
    ''' table's own editor, or the screen-capture dialog for image items.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        MyBase.OnDoubleClick(e)
        ' A double-click event carries no position, so the current cursor position is converted to
        ' client coordinates.
        Dim mouse_location As Point = Me.PointToClient(MousePosition)
        Dim clicked_item As IReportItem = Me.findItemAt(mouse_location.X, mouse_location.Y)
        If clicked_item Is Nothing Then Return

        If TypeOf clicked_item Is EditableTableItem Then
            Using table_editor As New TableEditor(CType(clicked_item, EditableTableItem))
                table_editor.ShowDialog(Me)
            End Using
        ElseIf TypeOf clicked_item Is CustomTableItem Then
            ' The first click of the double-click started a move, which is cancelled so that the
            ' item does not follow the mouse after its editor closes.
            If Me._dragOperation = DragOperation.Move Then
                Me._dragOperation = DragOperation.None
                Me.Invalidate()
            End If
            CType(clicked_item, CustomTableItem).LaunchEditor()
        ElseIf TypeOf clicked_item Is CadImageItem Then
            Dim image_item As CadImageItem = CType(clicked_item, CadImageItem)
            Using screen_captor As New CADViewScreenCaptor(Me._globalSettings)
                screen_captor.ShowDialog(Me)
                ' The image is replaced only when the capture dialog returns OK.
                If screen_captor.DialogResult = DialogResult.OK Then
                    image_item.Image = screen_captor.CapturedImage
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Marks the arrow keys as input keys, so they reach OnKeyDown instead of moving focus to
    ''' another control.
    ''' </summary>
    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)
        Select Case e.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                e.IsInputKey = True
        End Select
    End Sub

    ''' <summary>
    ''' Arrow keys either pan a single viewport item or nudge every unlocked selected item by one
    ''' page unit. The pending entries are updated too, so a later commit does not undo the nudge.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If Me._selection.Count > 0 Then
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right Then
                Dim viewport_item As CadViewItem = TryCast(Me._selection(0).Item1, CadViewItem)
                ' Panning applies when exactly one item is selected, it is a viewport item, and it
                ' has panning enabled or Alt is held; otherwise the arrows nudge.
                If Me._selection.Count = 1 AndAlso viewport_item IsNot Nothing AndAlso (viewport_item.EnablePanning Or e.Alt) Then
                    Dim new_center As PointF = Me.getPannedCenter(e.KeyCode, viewport_item)
                    viewport_item.Center = new_center
                Else
                    For i As Integer = 0 To Me._selection.Count - 1
                        Dim pair As Tuple(Of IReportItem, Rectangle, PointF()) = Me._selection(i)
                        If TypeOf pair.Item1 Is IRectangularReportItem Then
                            Dim rect_item As IRectangularReportItem = CType(pair.Item1, IRectangularReportItem)
                            If Not rect_item.LockedLocation Then
                                Dim new_location As Point = Me.getMovedLocation(e.KeyCode, rect_item.Location.X, rect_item.Location.Y)
                                rect_item.Location = new_location
                                ' The entry is rebuilt from the moved item, so the pending
                                ' rectangle matches the new location.
                                Me._selection(i) = New Tuple(Of IReportItem, Rectangle, PointF())(rect_item, New Rectangle(rect_item.Location, rect_item.Size), Nothing)
                            End If
                        ElseIf TypeOf pair.Item1 Is ILinearReportItem Then
                            Dim linear_item As ILinearReportItem = CType(pair.Item1, ILinearReportItem)
                            If Not linear_item.LockedLocation Then
                                Dim moved_points As New List(Of PointF)
                                For Each point_location As PointF In linear_item.Points
                                    moved_points.Add(Me.getMovedLocation(e.KeyCode, point_location))
                                Next
                                linear_item.Points.Clear()
                                For Each moved_point As PointF In moved_points
                                    linear_item.Points.Add(moved_point)
                                Next
                                ' The entry's point copy is overwritten in place with the moved
                                ' points, keeping it in step with the line.
                                If pair.Item3.Count() > 0 Then
                                    For j As Integer = 0 To pair.Item3.Count() - 1
                                        pair.Item3(j) = moved_points(j)
                                    Next
                                End If
                                Me.Invalidate()
                            End If
                        End If
                    Next
                    ' Forces the pending repaint to happen immediately, so held-down arrow keys
                    ' show every step.
                    Me.Update()
                End If
            End If
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' Shifts the viewport centre by one thousandth of the viewport ratio per key press. For
    ''' example, a ratio of 500 moves it 0.5. Up subtracts from Y, Down adds to Y, Left adds to X
    ''' and Right subtracts from X.
    ''' </summary>
    Private Function getPannedCenter(ByVal key As Keys, ByVal viewport_item As CadViewItem) As PointF
        Dim center_point As PointF = viewport_item.Center
        If key = Keys.Up Then
            center_point.Y = CSng(center_point.Y - viewport_item.Viewport.Ratio / 1000.0F)
        ElseIf key = Keys.Down Then
            center_point.Y = CSng(center_point.Y + viewport_item.Viewport.Ratio / 1000.0F)
        ElseIf key = Keys.Left Then
            center_point.X = CSng(center_point.X + viewport_item.Viewport.Ratio / 1000.0F)
        ElseIf key = Keys.Right Then
            center_point.X = CSng(center_point.X - viewport_item.Viewport.Ratio / 1000.0F)
        End If
        Return center_point
    End Function

    ''' <summary>
    ''' Variant that limits the one-unit step: moving up or left never goes below minimum, moving
    ''' down stops at maximum_y, and moving right stops at maximum_x.
    ''' </summary>
    Private Function getMovedLocation(ByVal key As Keys, ByVal x As Integer, ByVal y As Integer, ByVal origin As Integer, ByVal minimum As Integer, ByVal maximum_x As Integer, ByVal maximum_y As Integer) As Point
        If key = Keys.Up Then
            Return New Point(x, Math.Max(minimum, y - 1))
        ElseIf key = Keys.Down Then
            Return New Point(x, Math.Min(maximum_y, y + 1))
        ElseIf key = Keys.Left Then
            Return New Point(Math.Max(minimum, x - 1), y)
        ElseIf key = Keys.Right Then
            Return New Point(Math.Min(maximum_x, x + 1), y)
        End If
        ' Any other key returns Nothing, which for a Point is (0, 0).
        Return Nothing
    End Function

    ''' <summary>
    ''' Steps a location by one unit in the arrow's direction, without limits; any other key returns
    ''' (0, 0).
    ''' </summary>
    Private Function getMovedLocation(ByVal key As Keys, ByVal x As Integer, ByVal y As Integer) As Point
        If key = Keys.Up Then
            Return New Point(x, y - 1)
        ElseIf key = Keys.Down Then
            Return New Point(x, y + 1)
        ElseIf key = Keys.Left Then
            Return New Point(x - 1, y)
        ElseIf key = Keys.Right Then
            Return New Point(x + 1, y)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The floating-point variant used for line points; any other key returns PointF (0, 0).
    ''' </summary>
    Private Function getMovedLocation(ByVal key As Keys, ByVal location_point As PointF) As PointF
        If key = Keys.Up Then
            Return PointF.Add(location_point, New SizeF(0, -1))
        ElseIf key = Keys.Down Then
            Return PointF.Add(location_point, New SizeF(0, 1))
        ElseIf key = Keys.Left Then
            Return PointF.Add(location_point, New SizeF(-1, 0))
        ElseIf key = Keys.Right Then
            Return PointF.Add(location_point, New SizeF(1, 0))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Clears the selection and then selects every item on the current page.
    ''' </summary>
    Public Sub SelectAllItems()
        Me.ClearSelection()
        Me.SelectItems(Me.Page)
    End Sub

    ''' <summary>
    ''' Forwards changes of the mirrored selection as SelectionChanged, except while a click is
    ''' replacing the selection.
    ''' </summary>
    Private Sub selectedItemsCollection_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me._suppressSelectionChanged Then Return
        RaiseEvent SelectionChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Any property change of the document resizes the control to the current page size times the
    ''' display scale and repaints it.
    ''' </summary>
    Private Sub printDocument_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Me.Size = New Size(CInt(Me._displayScale * Me._printDocument.PageSize.Width), CInt(Me._displayScale * Me._printDocument.PageSize.Height))
        Me.Invalidate()
    End Sub
End Class
