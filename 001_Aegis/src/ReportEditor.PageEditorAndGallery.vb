' Connects the report editor form to its print document: it builds the page editor, the page
' browser, the paper list, the image gallery, the tooltips and the page shortcuts.
' InitializeReportPageEditor gives the print document the project, scenario, ring set and blast,
' creates a new ReportPageEditor and subscribes the handlers below. Those handlers mostly set
' m_report_changed and call UpdateEditorState, which enables Save and the page move buttons. A
' selection change in the editor moves the item change subscriptions to the newly selected items.
' Gallery clicks add the clicked item's clones to the current page, and the add button stores the
' current selection as a new gallery item.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing
Imports Aegis.Extensions
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.GlobalResources
Imports UUBase.Common.DataStructures

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged


#Region "Private member data"

    ''' <summary>
    ''' Context for the report; InitializeReportPageEditor copies these three fields onto the print
    ''' document with the active project.
    ''' </summary>
    Private mRingSet As RingSet
    Private mBlast As Blast
    Private mScenario As Scenario

#End Region

#Region "Controls"

#End Region

#Region "Base class Overrides"

    Private Sub PopulatePageSizeComboBox()
        ' The selection is cleared before the items are removed, so the combo does not keep
        ' pointing at an item it no longer holds.
        Me.cbo_print_select_paper.SelectedItem = Nothing

        Me.cbo_print_select_paper.Items.Clear()
        Dim paperList As List(Of PaperSize) = New List(Of PaperSize)

        For Each currentPageSettings As PaperSize In Me.printer.DefaultPageSettings.PrinterSettings.PaperSizes
            paperList.Add(currentPageSettings)
        Next

        ' Sorts by descending PaperSize.Kind, so a size of Kind 9 is listed before one of Kind 1.
        paperList.Sort(Function(x, y)
                           Return CInt(y.Kind) - CInt(x.Kind)
                       End Function)

        ' One Graphics is used to measure every paper name in the form's font, so the drop-down
        ' can be widened to fit the widest name.
        Using g As Graphics = Me.CreateGraphics()
            For Each largeItem As PaperSize In paperList
                Dim paperItem As ComboItem = New ComboItem(largeItem.PaperName) With {
                    .Tag = largeItem
                }
                'does not text fit in the textbox property
                Dim stringSize As SizeF = g.MeasureString(largeItem.PaperName, Me.Font)
                Dim totalTextWidth As Single = stringSize.Width
                'resize list width according to textsize
                If (totalTextWidth + 10) > Me.cbo_print_select_paper.DropDownWidth Then
                    Me.cbo_print_select_paper.DropDownWidth = CInt(totalTextWidth + 10)
                End If
                Me.cbo_print_select_paper.Items.Add(paperItem)
                ' An entry is chosen by matching the printer's current width and height, not its
                ' name. If several entries match, the last one added stays selected; if none
                ' match, the selection stays Nothing.
                If (Me.printer.PaperSize.Height = largeItem.Height AndAlso Me.printer.PaperSize.Width = largeItem.Width) Then
                    Me.cbo_print_select_paper.SelectedItem = paperItem
                End If

            Next
        End Using

    End Sub
    ''' <summary>
    ''' Process keys.
    ''' </summary>
    ''' <param name="msg">The WM_KEYDOWN or WM_SYSKEYDOWN message to process.</param>
    ''' <param name="keyData">One of the Keys values that represents the key to process.</param>
    ''' <returns>
    ''' true if the keystroke was processed and consumed by the control; otherwise, false to allow further processing.
    ''' </returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim returnValue As Boolean

        ' Page Up and Page Down change the browser's selected page, and
        ' ReportPageBrowser_PropertyChanged then puts that page in the editor. Handled keys return
        ' True so they go no further.
        Select Case keyData
            Case Keys.Prior
                Dim previousPageIndex = Me.printer.Report.IndexOf(Me.report_editor.Page)
                ' Get the page index of the previous page
                Me.ReportPageBrowser1.SelectedPage = Me.printer.Report(Math.Max(0, previousPageIndex - 1))
                returnValue = True

            Case Keys.Next
                Dim currentPageIndex = Me.printer.Report.IndexOf(Me.report_editor.Page)
                ' Get the page index of the next page
                Me.ReportPageBrowser1.SelectedPage = Me.printer.Report(Math.Min(Me.printer.Report.Count - 1, currentPageIndex + 1))
                returnValue = True

            ' Only the exact Ctrl+A combination matches; Ctrl+Shift+A falls through to the base
            ' class.
            Case (Keys.Control Or Keys.A)
                Me.report_editor.SelectAllItems()
                returnValue = True

            Case Else
                returnValue = MyBase.ProcessCmdKey(msg, keyData)

        End Select

        Return returnValue
    End Function

#End Region

#Region "User Form Events"

#Region "Gallery"
    Private Sub GalleryBuilder_ItemClicked(sender As Object, e As GalleryBuilder2(Of GalleryImageItem).GalleryEvent)
        ' The clicked item's clones are what get checked and added to the page, rather than
        ' e.Item's own collection.
        Dim items = e.Item.Clone()
        Dim invisibleCount = 0
        For Each item In items
            Dim rectangularItem = TryCast(item, IRectangularReportItem)
            If rectangularItem IsNot Nothing Then
                ' Only rectangular items are checked, and only by their location. An item counts
                ' as invisible when X or Y is negative or past the editor's width or height; with
                ' a width of 800, an item at X 850 is counted. An item whose corner is inside but
                ' which extends past the edge is not counted.
                If rectangularItem.Location.X < 0 OrElse rectangularItem.Location.X > Me.report_editor.Width OrElse
               rectangularItem.Location.Y < 0 OrElse rectangularItem.Location.Y > Me.report_editor.Height Then
                    invisibleCount += 1
                End If
            End If


        Next

        If invisibleCount > 0 Then
            Dim msg = String.Empty
            Dim caption = String.Empty
            ' With several items, the caption and message are formatted with the invisible count
            ' and the total, for example 2 of 5. A single item gets fixed strings.
            If items.Count > 1 Then
                caption = String.Format(My.Resources.UI_Strings.str_Aegis_Reports_Invisible_Gallery,
                                        invisibleCount)
                msg = String.Format(My.Resources.UI_Strings.str_The_current_page_size_is_too_small_to,
                                    invisibleCount, items.Count)
            Else
                msg = My.Resources.UI_Strings.str_The_current_page_size_is_too_small_to1
                caption = My.Resources.UI_Strings.str_Aegis_Reports_Invisible_Gallery1
            End If


            ' Button2 (No) is the default, so pressing Enter cancels the insert.
            Dim result = MessageBox.Show(Me, msg,
            caption, MessageBoxButtons.YesNo,
            MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            If result = Windows.Forms.DialogResult.No Then
                Return
            End If
        End If


        ' The items are added to the editor's current page and then selected together, so they can
        ' be moved as a group straight away.
        Me.report_editor.Page.AddRange(items)
        Me.report_editor.SelectItems(items)
    End Sub

    Private Sub btn_report_image_gallery_add_Click(sender As Object, e As EventArgs)
        Dim defaultId As String = My.Resources.UI_Strings.str_Image
        Dim i As Integer = 0
        ' Generate a unique id
        Do
            i += 1
            defaultId = String.Format(My.Resources.UI_Strings.str_Image1, i.ToString())

        Loop While _global.ReportImageGallery.Where(Function(galleryItem) galleryItem.Id = defaultId).Count > 0

        ' The loop shows the dialog again only for a duplicate name (Continue Do). Any other
        ' result, including Cancel, reaches Exit Do.
        Do
            Using dialog = New IdAndDescriptionDialog2(My.Resources.UI_Strings.str_Name_Gallery_Image)
                dialog.Id = defaultId
                dialog.ShowDialog(Me)
                If dialog.DialogResult = DialogResult.OK Then
                    If _global.ReportImageGallery.Where(Function(galleryItem) galleryItem.Id = dialog.Id).Count > 0 Then
                        MessageBox.Show(Me, My.Resources.UI_Strings.str_gallery_item_with_that_name_already,
                    My.Resources.UI_Strings.str_Name_Already_Exists, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Continue Do leaves the Using block, so this dialog is disposed first.
                        ' The next dialog starts again with defaultId, not with the name that was
                        ' rejected.
                        Continue Do

                    Else
                        ' The selected items are cloned in their z-order, so their stacking order
                        ' is kept when the gallery item is added to a page later.
                        Dim selectedReportItems = Me.report_editor.getSelectedItemsWithCorrectZOrder().Clone()
                        ' A temporary page with the current page's index, project, scenario, blast
                        ' and ring set is measured with the form's graphics, so the cloned items
                        ' are measured in that context. Only the items, not this page, go into the
                        ' gallery item.
                        Dim singleReportPage = New ReportPage()
                        singleReportPage.AddRange(selectedReportItems)
                        singleReportPage.Index = Me.report_editor.Page.Index
                        singleReportPage.Project = Me.report_editor.Page.Project
                        singleReportPage.Scenario = Me.report_editor.Page.Scenario
                        singleReportPage.Blast = Me.report_editor.Page.Blast
                        singleReportPage.RingSet = Me.report_editor.Page.RingSet
                        Using g = Me.CreateGraphics()
                            singleReportPage.Measure(g)

                        End Using

                        Dim newGalleryItem = New GalleryImageItem(selectedReportItems, dialog.Id, dialog.Description)
                        _global.ReportImageGallery.Add(newGalleryItem)
                    End If
                End If
            End Using
            Exit Do
        Loop


    End Sub


#End Region

#End Region


#Region "Event Handlers"


    ''' <summary>
    ''' Populate tool tips for all controls
    ''' </summary>
    Private Sub InitializeTooltips()
        ' The two automatic scale check boxes share the same header and body strings, as do the
        ' two scale sliders.
        With Me.SuperTooltip1

            .SetSuperTooltip(Me.btn_clipboard_copy,
                CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Copy_Ctrl,
                                       My.Resources.UI_Strings.str_Place_duplicate_copy_of_the_selected))

            .SetSuperTooltip(Me.btn_clipboard_cut,
                CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Cut_Ctrl,
                                       My.Resources.UI_Strings.str_Remove_the_selected_items_from_this))

            .SetSuperTooltip(Me.btn_items_delete,
                CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Delete_Delete,
                                       My.Resources.UI_Strings.str_Delete_the_current_selection))

            .SetSuperTooltip(Me.btn_close,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Close_Report_Editor,
                                                    My.Resources.UI_Strings.str_Close_the_report_editor_If_there_are))

            .SetSuperTooltip(Me.btn_clipboard_paste,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Paste_Ctrl,
                                                    My.Resources.UI_Strings.str_Paste_the_contents_of_the_clipboard))

            .SetSuperTooltip(Me.chb_cad_view_automatic,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Automatically_Calculate_Scale,
                                                    My.Resources.UI_Strings.str_Disable_the_scale_slider_and_let_Aegis))


            .SetSuperTooltip(Me.btn_cad_view_pan,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Pan_Alt_Middle_Click_and_Drag,
                                                    My.Resources.UI_Strings.str_Move_the_CAD_item_view_with_respect_to))

            .SetSuperTooltip(Me.slider_cad_view,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Change_Scale_Alt_Middle_Scroll,
                                                    My.Resources.UI_Strings.str_Change_the_scale_of_the_CAD_View_Item_up))

            .SetSuperTooltip(Me.slider_slot_view,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Change_Scale_Alt_Middle_Scroll,
                                                    My.Resources.UI_Strings.str_Change_the_scale_of_the_CAD_View_Item_up))


            .SetSuperTooltip(Me.btn_help,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Display_Report_Editor_Help_Topics,
                                                    My.Resources.UI_Strings.str_Display_help_topics_related_to_the))

            .SetSuperTooltip(Me.btn_save,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Save,
                                                    My.Resources.UI_Strings.str_Save_the_current_report_changes))

            .SetSuperTooltip(Me.chb_print_interleave_pages,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Interleave_Pages,
                                                    My.Resources.UI_Strings.str_Groups_of_adjacent_pages_will_be))

            .SetSuperTooltip(Me.btn_hole_expansion_expression,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Build_Expansion_Expression,
                                                    My.Resources.UI_Strings.str_Generate_an_expression_that))

            .SetSuperTooltip(Me.chb_slot_view_automatic,
                             CreateSuperTooltipInfo(My.Resources.UI_Strings.str_Automatically_Calculate_Scale,
                                                    My.Resources.UI_Strings.str_Disable_the_scale_slider_and_let_Aegis))

        End With
    End Sub

    ''' <summary>
    ''' A tooltip of the editor's buttons: a header (the command and its shortcut) over its
    ''' description, in the tooltips' default colour.
    ''' </summary>
    Private Function CreateSuperTooltipInfo(header As String, body As String) As DevComponents.DotNetBar.SuperTooltipInfo
        ' The second text argument is empty and the two image arguments are Nothing, so only the
        ' header and body strings are given.
        Return New DevComponents.DotNetBar.SuperTooltipInfo(header, String.Empty, body, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray)
    End Function

#End Region

#Region "Methods"


    ''' <summary>
    ''' Set up the page editor and browser for the current report document.
    ''' </summary>
    Private Sub InitializeReportPageEditor()

        ' Save As is offered only when the report is a template.
        Me.btn_save_as.Visible = Me.printer.Report.Template

        ' The four context properties are set while measurement is suspended. Measurement is
        ' turned back on before the editor is built.
        Me.printer.SuspendMeasurement = True
        Me.printer.Project = _global.ActiveProject
        Me.printer.Scenario = Me.mScenario
        Me.printer.RingSet = Me.mRingSet
        Me.printer.Blast = Me.mBlast

        Me.printer.SuspendMeasurement = False
        ' Any earlier editor is taken out of the panel, so calling this again leaves only one
        ' editor there.
        If Me.report_editor IsNot Nothing Then
            Me.ClientPanel1.Controls.Remove(Me.report_editor)
        End If

        Me.report_editor = New ReportPageEditor(Me.printer, Me._global, Me.ContextMenuBar1)
        Me.ReportPageBrowser1.Document = Me.printer
        Me.ClientPanel1.Controls.Add(Me.report_editor)
        ' The collection and property handlers are attached to the first page only, not to each
        ' page of the report.
        AddHandler CType(Me.printer.Report(0), ObservableCollection(Of IReportItem)).CollectionChanged, AddressOf Page_CollectionChanged
        AddHandler CType(Me.printer.Report(0), INotifyPropertyChanged).PropertyChanged, AddressOf Page_PropertyChanged
        AddHandler ReportPageBrowser1.PropertyChanged, AddressOf ReportPageBrowser_PropertyChanged
        ' A new editor starts at scale 1, 10 pixels from the panel's top-left corner.
        Me.report_editor.DisplayScale = 1
        Me.report_editor.Location = New Point(10, 10)
        ' Document changes and editor resizes both run client_panel_scroll, so the panel's scroll
        ' layout follows the page size.
        AddHandler Me.printer.PropertyChanged, AddressOf ReportPrintDocument_PropertyChanged
        AddHandler Me.report_editor.PropertyChanged, AddressOf OnPageEditorPropertyChanged
        AddHandler Me.report_editor.Resize, AddressOf client_panel_scroll
        ' UpdateEditorState runs before the report-level handlers are attached. The initial state
        ' comes from m_report_changed and the browser's selection.
        UpdateEditorState()
        AddHandler CType(Me.printer.Report, ObservableCollection(Of ReportPage)).CollectionChanged, AddressOf Report_CollectionChanged
        AddHandler CType(Me.printer.Report, INotifyPropertyChanged).PropertyChanged, AddressOf Report_PropertyChanged
    End Sub

    ''' <summary>
    ''' ReportPageEditor property changed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub OnPageEditorPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Dim hasSelection As Boolean

        ' Runs for any editor property change, not only selection changes. The old items are
        ' unsubscribed before the grid gets the new selection, and the new items are subscribed
        ' afterwards. An item that stays selected is therefore removed and added once, keeping one
        ' subscription.
        Log.Debug("De-registering property change events...")
        Log.Debug("Property grid is null: {0}", Me.PropertyGrid1 Is Nothing)
        Log.Debug("Page editor property changed: {0}", e.PropertyName)

        ' de-register from property changes of the old selected report item(s)
        If Me.PropertyGrid1?.SelectedObjects IsNot Nothing Then
            Dim oldItems = Me.PropertyGrid1.SelectedObjects.Where(Function(obj) obj IsNot Nothing)
            For Each oldItem In oldItems
                Dim reportItem = TryCast(oldItem, IReportItem)

                If reportItem IsNot Nothing Then
                    RemoveHandler reportItem.PropertyChanged, AddressOf ReportItem_PropertyChanged
                    Log.Debug("De-registration for property change events: {0}", reportItem.ToString)
                Else
                    Log.Debug("Property change events: no items")
                End If
            Next
        Else
            Log.Debug("Property change events: null")
        End If

        ' Arrange, Delete, Cut and Copy all require at least one selected item. Paste is left
        ' unchanged here.
        hasSelection = Me.report_editor.SelectedItems.Count() <> 0

        Me.btn_items_arrange.Enabled = hasSelection

        Me.btn_items_delete.Enabled = hasSelection
        Me.btn_clipboard_cut.Enabled = hasSelection
        Me.btn_clipboard_copy.Enabled = hasSelection

        If Me.PropertyGrid1 IsNot Nothing Then
            If Me.report_editor?.SelectedItems IsNot Nothing Then
                ' Nothing entries are filtered out before the items reach the property grid.
                Me.PropertyGrid1.SelectedObjects = Me.report_editor.SelectedItems.Where(Function(item) item IsNot Nothing).ToArray()
            End If
        End If

        ' Listen to property changes of the current selected report item(s)
        Dim currentSelectedItems = Me.PropertyGrid1?.SelectedObjects

        If currentSelectedItems IsNot Nothing Then
            Dim newItems = Me.PropertyGrid1.SelectedObjects.Where(Function(obj) obj IsNot Nothing)
            For Each newItem In newItems
                Dim reportItem = TryCast(newItem, IReportItem)
                If reportItem IsNot Nothing Then
                    AddHandler reportItem.PropertyChanged, AddressOf ReportItem_PropertyChanged
                    Log.Debug("Registration for property change events: {0}", reportItem.ToString)
                Else
                    Log.Debug("Property change events: no items")
                End If
            Next
        Else
            Log.Debug("Property change events: null")

        End If

        UpdateEditorState()
        Log.Debug("Property change events updated")

    End Sub

    Private Sub Page_CollectionChanged(sender As Object, e As EventArgs)
        ' Any change to the first page's items marks the report changed; saving clears it.
        m_report_changed = True
        Me.btn_save.Enabled = True
    End Sub

    Private Sub Page_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only IsDirty refreshes the buttons. Other page properties do not set m_report_changed
        ' here.
        If e.PropertyName = "IsDirty" Then
            UpdateEditorState()
        End If
    End Sub

#End Region

#Region "Report and page browser changes"

    ''' <summary>The page picked in the page browser is the one the page editor shows.</summary>
    Private Sub ReportPageBrowser_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' A Nothing selection is ignored, so the editor keeps showing its last page.
        If e.PropertyName = NameOf(ReportPageBrowser.SelectedPage) AndAlso ReportPageBrowser1.SelectedPage IsNot Nothing Then
            report_editor.Page = ReportPageBrowser1.SelectedPage
            UpdateEditorState()
        End If
    End Sub

    ''' <summary>The document's paper, orientation or context changed: the page is laid out again.</summary>
    Private Sub ReportPrintDocument_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' The current page is redrawn, and the scroll layout is recalculated as if the panel had
        ' scrolled.
        report_editor.Invalidate()
        client_panel_scroll(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Pages added, removed or moved change the report.</summary>
    Private Sub Report_CollectionChanged(sender As Object, e As EventArgs)
        m_report_changed = True
        UpdateEditorState()
    End Sub

    Private Sub Report_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Any property change on the report, whatever its name, marks the report changed.
        m_report_changed = True
        UpdateEditorState()
    End Sub

    ''' <summary>An item edited in the property grid changes the report and is drawn again.</summary>
    Private Sub ReportItem_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        m_report_changed = True
        ' The editor is redrawn so that edits made in the property grid show on the page.
        report_editor.Invalidate()
        UpdateEditorState()
    End Sub

    ''' <summary>
    ''' Save follows the report's changes, and the page moves follow the selected page's place in
    ''' the report.
    ''' </summary>
    Private Sub UpdateEditorState()
        btn_save.Enabled = m_report_changed
        ' The index is -1 when there is no print document, no selected page, or the page is not in
        ' the report. That disables both move buttons.
        Dim index As Integer = If(printer Is Nothing OrElse ReportPageBrowser1.SelectedPage Is Nothing, -1, printer.Report.IndexOf(ReportPageBrowser1.SelectedPage))
        ' With 3 pages, index 0 enables only Down, index 2 enables only Up, and index 1 enables
        ' both.
        btn_page_up.Enabled = index > 0
        btn_page_down.Enabled = index >= 0 AndAlso index < printer.Report.Count - 1
    End Sub

#End Region

End Class
