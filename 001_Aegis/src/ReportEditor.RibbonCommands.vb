' Ribbon and status-bar handlers for the report editor form. Most of them pass the command on to
' report_editor (selection, clipboard, arrangement, insertion) or to printer, the
' ReportPrintDocument that holds the Report, paper size, orientation and TemplateIndex.
' page_changed is the central refresh: it updates the property grid and editor state, then
' sync_printer_controls and the button enablers. For template reports, TemplateIndex picks which
' scenario, ring set, ring or blast the page is shown against, and the browse buttons move it.
' print_document_builder produces the document handed to the print and preview dialogs, building a
' new bound Report when the report is a template.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Acts only on template reports; for others nothing changes. It shows the browse controls,
    ''' then sets next/previous enablement and the "position of count" label from
    ''' printer.TemplateIndex and the collection that the page's context walks. Example: a ring set
    ''' report, a Ring-context page, TemplateIndex 2 and 5 ring entities give the label 3 and 5,
    ''' previous enabled (2 &lt;&gt; 0) and next enabled (2 &lt;&gt; 4).
    ''' </summary>
    Sub sync_printer_controls()

        ' All four item buttons start enabled, and each branch below disables the ones that don't
        ' fit its context.
        If printer.Report.Template Then

            Me.btn_preivous_page.Visible = True
            Me.btn_next_page.Visible = True
            Me.lbl_ring_browser_index.Visible = True
            Me.btn_items_blast.Enabled = True
            Me.btn_items_ringset.Enabled = True
            Me.btn_items_ring.Enabled = True
            Me.btn_items_slot.Enabled = True
            ' Previous depends only on the lower bound, so it is set once here; next is set per
            ' case because its upper bound comes from a different collection in each case.
            Me.btn_preivous_page.Enabled = printer.TemplateIndex <> 0

            Select Case printer.Report.Type

                Case Report.ReportType.ProjectReport
                    ' In project reports only scenario-context pages are browsed; any other
                    ' context hides the browse controls.
                    If report_editor.Page.Context = IReportItem.ItemContext.Scenario Then

                        Me.btn_next_page.Enabled = printer.TemplateIndex <> _global.ActiveProject.Scenarios.Count - 1

                        Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Scenario1,
                                                                        (printer.TemplateIndex + 1).ToString,
                                                                        _global.ActiveProject.Scenarios.Count.ToString)
                    Else
                        Me.btn_preivous_page.Visible = False
                        Me.btn_next_page.Visible = False
                        Me.lbl_ring_browser_index.Visible = False
                    End If

                Case Report.ReportType.RingSetReport
                    If report_editor.Page.Context = IReportItem.ItemContext.Ring Then

                        ' With no ring set, the label text and next button keep whatever values
                        ' they had before.
                        If mRingSet IsNot Nothing Then
                            Me.btn_next_page.Enabled = printer.TemplateIndex <> mRingSet.RingEntities.Count - 1

                            Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Ring1,
                                                                        (printer.TemplateIndex + 1).ToString,
                                                                        mRingSet.RingEntities.Count.ToString)
                        End If

                    ElseIf report_editor.Page.Context = IReportItem.ItemContext.RingSet Then

                        ' A ring-set page in a ring set report follows the scenario's active ring
                        ' set rather than browsing. Its position is copied into TemplateIndex only
                        ' when it falls inside RingSets, and the browse controls are hidden.
                        If mScenario IsNot Nothing AndAlso mScenario.ActiveRingSet IsNot Nothing Then
                            Dim index As Integer = mScenario.RingSets.IndexOf(mScenario.ActiveRingSet)
                            If index >= 0 And index <= mScenario.RingSets.Count - 1 Then
                                printer.TemplateIndex = index
                            End If
                        End If

                        Me.btn_preivous_page.Visible = False
                        Me.btn_next_page.Visible = False
                        Me.lbl_ring_browser_index.Visible = False
                    Else
                        Me.btn_preivous_page.Visible = False
                        Me.btn_next_page.Visible = False
                        Me.lbl_ring_browser_index.Visible = False
                    End If

                Case Report.ReportType.BlastReport
                    ' Blast reports browse either the blast's rings or its ring sets, and disable
                    ' the item buttons belonging to the other level.
                    If report_editor.Page.Context = IReportItem.ItemContext.Ring AndAlso mBlast IsNot Nothing Then

                        Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Ring1,
                                                                        (printer.TemplateIndex + 1).ToString,
                                                                        mBlast.RingEntities.Count.ToString)
                        Me.btn_next_page.Enabled = printer.TemplateIndex <> mBlast.RingEntities.Count - 1

                        Me.btn_items_ringset.Enabled = False

                    ElseIf report_editor.Page.Context = IReportItem.ItemContext.RingSet AndAlso mBlast IsNot Nothing Then

                        Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Ring_Set,
                                                                        (printer.TemplateIndex + 1).ToString,
                                                                        mBlast.Ringsets.Count.ToString)
                        Me.btn_next_page.Enabled = printer.TemplateIndex <> mBlast.Ringsets.Count - 1

                        Me.btn_items_ring.Enabled = False
                        Me.btn_items_slot.Enabled = False

                    Else
                        Me.btn_preivous_page.Visible = False
                        Me.btn_next_page.Visible = False
                        Me.lbl_ring_browser_index.Visible = False
                    End If

                Case Report.ReportType.ScenarioReport
                    If report_editor.Page.Context = IReportItem.ItemContext.RingSet Then

                        ' An index above the count is pulled back to the last ring set before the
                        ' label is built. Example: 5 ring sets and TemplateIndex 7 give 4, shown
                        ' as 5 of 5.
                        If printer.TemplateIndex > mScenario.RingSets.Count Then
                            printer.TemplateIndex = mScenario.RingSets.Count - 1
                        End If

                        Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Ring_Set,
                                                                        (printer.TemplateIndex + 1).ToString,
                                                                        mScenario.RingSets.Count.ToString)
                        Me.btn_next_page.Enabled = printer.TemplateIndex <> mScenario.RingSets.Count - 1

                        Me.btn_items_blast.Enabled = False

                    ElseIf report_editor.Page.Context = IReportItem.ItemContext.Blast Then

                        If printer.TemplateIndex > mScenario.Blasts.Count Then
                            printer.TemplateIndex = mScenario.Blasts.Count - 1
                        End If

                        ' Visibility is set again here because this label shares the same control
                        ' as the other branches.
                        Me.lbl_ring_browser_index.Visible = True
                        Me.btn_next_page.Enabled = printer.TemplateIndex <> mScenario.Blasts.Count - 1

                        Me.lbl_ring_browser_index.Text = String.Format(My.Resources.UI_Strings.str_Blast2,
                                                                    (printer.TemplateIndex + 1).ToString,
                                                                    mScenario.Blasts.Count.ToString)

                        Me.btn_items_ringset.Enabled = False
                    Else
                        Me.btn_preivous_page.Visible = False
                        Me.btn_next_page.Visible = False
                        Me.lbl_ring_browser_index.Visible = False
                    End If
            End Select

            ' The status bar is laid out again because the label's text or visibility may have
            ' changed.
            Me.StatusBarStrip1.RecalcLayout()

        End If

    End Sub



    ''' <summary>
    ''' Set to True once page_changed has run.
    ''' </summary>
    Private m_Loaded As Boolean

    ''' <summary>The arrange, delete, cut and copy items act on the selected items.</summary>
    Private Sub setReportEditButtons()
        ' SelectedItems is counted only when report_editor exists, so a missing editor disables
        ' these buttons.
        Dim hasSelection = report_editor IsNot Nothing AndAlso report_editor.SelectedItems.Count() <> 0
        Me.btn_items_arrange.Enabled = hasSelection
        Me.btn_items_delete.Enabled = hasSelection
        Me.btn_clipboard_cut.Enabled = hasSelection
        Me.btn_clipboard_copy.Enabled = hasSelection
    End Sub

    ''' <summary>Printing and its preview need the print document.</summary>
    Private Sub setReportExportButtons()
        Me.btn_print.Enabled = printer IsNot Nothing
        Me.btn_print_preview.Enabled = printer IsNot Nothing
    End Sub

    Private Sub setReportFileButtons()
        ' Save As appears only for template reports; with no print document it is hidden.
        Me.btn_save_as.Visible = printer IsNot Nothing AndAlso printer.Report.Template
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached as a handler. The editor state
    ''' is updated before the printer controls and button states are synced, and Save is enabled
    ''' after every page change.
    ''' </summary>
    Private Sub page_changed(ByVal sender As Object, ByVal e As EventArgs)

        Dim item As IReportItem

        Log.Debug("Report page changed.")
        Log.Debug("Page change source: {0}", sender)

        ' The sender is used only for logging; the property grid is refreshed whether or not it is
        ' a report item.
        item = TryCast(sender, IReportItem)
        If item IsNot Nothing Then
            Log.Debug("Setting report item selected in property grid. {0}", item.ToString)
        End If

        Me.PropertyGrid1.Refresh()

        Me.UpdateEditorState()


        Me.sync_printer_controls()

        Me.setReportEditButtons()
        Me.setReportExportButtons()
        Me.setReportFileButtons()

        m_Loaded = True

        Me.btn_save.Enabled = True
        Log.Debug("Report page change handled.")

    End Sub


    Private Sub cbo_print_select_printer_selected_index_changed(ByVal sender As Object,
                                ByVal e As System.EventArgs) Handles cbo_print_select_printer.SelectedIndexChanged

        Dim printer_item As DevComponents.Editors.ComboItem

        ' Each printer combo item carries the printer name as a string in its Tag; an empty
        ' selection does nothing.
        printer_item = TryCast(Me.cbo_print_select_printer.SelectedItem, DevComponents.Editors.ComboItem)
        If printer_item Is Nothing Then Exit Sub

        Dim printerName As String = CStr(printer_item.Tag)
        printer.switchToPrinter(printerName)


    End Sub

    Private Sub cbo_print_select_paper_selected_index_changed(ByVal sender As Object,
                                                               ByVal e As System.EventArgs) Handles cbo_print_select_paper.SelectedIndexChanged

        Dim paperitem As DevComponents.Editors.ComboItem
        Dim papersize As PaperSize

        ' Each paper combo item carries a PaperSize in its Tag. The size stored on printer is
        ' copied into every document print_document_builder makes.
        paperitem = TryCast(Me.cbo_print_select_paper.SelectedItem, DevComponents.Editors.ComboItem)
        If paperitem Is Nothing Then Return
        papersize = CType(paperitem.Tag, PaperSize)

        printer.PaperSize = papersize

    End Sub


    Private Sub client_panel_scroll(ByVal sender As Object, ByVal e As EventArgs)

        ' Keeps a 20-pixel margin past the editor so scrolling can reach its edges. Example: an
        ' 800x1100 editor gives a minimum scroll size of 820x1120.
        Me.ClientPanel1.AutoScrollMinSize = New Size(Me.report_editor.Width + 20,
                                                     Me.report_editor.Height + 20)

    End Sub

    Private Sub print_preview(ByVal sender As Object, ByVal e As EventArgs) Handles btn_print_preview.Click
        ' Each preview or print gets a document freshly prepared by print_document_builder rather
        ' than printer as it stands.
        Common.PrintHelper.DisplayPrintPreview(Me.print_document_builder)
    End Sub

    Private Sub print(ByVal sender As Object, ByVal e As EventArgs) Handles btn_print.Click
        Common.PrintHelper.DisplayPrintDialog(Me.print_document_builder)
    End Sub

    Private Sub paste_with_offset(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clipboard_paste.Click
        report_editor.paste(False)
    End Sub

    Private Sub paste_multiple(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clipboard_paste_multiple.Click
        report_editor.pasteMultiple(Me)
    End Sub

    Private Sub copy(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clipboard_copy.Click
        report_editor.copy()
    End Sub

    Private Sub cut(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clipboard_cut.Click


        report_editor.cut()

    End Sub

    Private Sub delete_item(ByVal sender As Object, ByVal e As EventArgs) Handles btn_items_delete.Click
        report_editor.DeleteSelection()
    End Sub

    Private Sub delete_report_page(ByVal sender As Object, ByVal e As EventArgs) Handles btn_page_delete.Click

        Dim page As ReportPage
        Dim index As Integer

        ' Asks for confirmation only when the selected page holds items, with No as the default
        ' button.
        page = Me.ReportPageBrowser1.SelectedPage
        If page IsNot Nothing Then

            If page.Count > 0 Then
                Dim result As DialogResult = MessageBox.Show(Me, My.Resources.UI_Strings.str_The_selected_page_contains_report,
                                                             My.Resources.UI_Strings.str_Aegis_Delete_Report_Page,
                                                             MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                                                             MessageBoxDefaultButton.Button2)


                If result = DialogResult.No Then Exit Sub

            End If

        End If

        index = Me.printer.Report.IndexOf(page)
        Me.printer.Report.Remove(page)

        ' The report keeps at least one page, so removing the last page adds an empty one.
        If printer.Report.Count = 0 Then

            Me.printer.Report.Add(New ReportPage)

        End If

        ' Selects the page before the removed one. Example: removing index 3 selects index 2, and
        ' removing index 0 selects the new index 0.
        Me.ReportPageBrowser1.SelectedPage = Me.printer.Report(Math.Max(0, index - 1))

    End Sub

    ''' <summary>
    ''' Moves the selected page one place earlier in the report; the first page stays where it is.
    ''' </summary>
    Private Sub select_previous(ByVal sender As Object, ByVal e As EventArgs) Handles btn_page_up.Click

        Dim idx As Integer

        idx = Me.printer.Report.IndexOf(Me.ReportPageBrowser1.SelectedPage)


        If idx > 0 Then


            Me.printer.Report.Move(idx, idx - 1)

        End If

    End Sub

    ''' <summary>
    ''' Moves the selected page one place later; the last page stays where it is.
    ''' </summary>
    Private Sub select_next(ByVal sender As Object, ByVal e As EventArgs) Handles btn_page_down.Click


        Dim idx As Integer

        idx = Me.printer.Report.IndexOf(Me.ReportPageBrowser1.SelectedPage)


        If idx < Me.printer.Report.Count - 1 Then

            Me.printer.Report.Move(idx, idx + 1)


        End If

    End Sub

    ''' <summary>
    ''' Works only when the first selected item is a HoleTableItem. The dialog gets the first ring
    ''' of the active ring set as context when one exists, and Nothing otherwise.
    ''' </summary>
    Private Sub showExpressionEditor(ByVal sender As Object, ByVal e As EventArgs) Handles btn_hole_expansion_expression.Click

        Dim d As ExpansionExpressionBuilder
        Dim p As HoleTableItem

        If Me.report_editor Is Nothing OrElse Me.report_editor.SelectedItems.Count() = 0 Then Exit Sub

        p = TryCast(Me.report_editor.SelectedItems(0), HoleTableItem)

        If p Is Nothing Then Exit Sub

        ' AndAlso short-circuits, so RingEntities(0) is read only after the scenario and ring set
        ' are known to exist.
        If _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso
            _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso
            _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0) IsNot Nothing Then
            d = New ExpansionExpressionBuilder(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0), p)
        Else
            d = New ExpansionExpressionBuilder(_global, Nothing, p)
        End If

        d.ShowDialog(Me)

    End Sub

    Private Sub report_page_zoom_changed(ByVal sender As Object, ByVal e As EventArgs) Handles slider_page_zoom.ValueChanged

        Dim v As Integer

        ' The slider value is a percentage. Example: 150 shows "150%" and sets DisplayScale to
        ' 1.5.
        v = Me.slider_page_zoom.Value

        Me.slider_page_zoom.Text = String.Format("{0}%", v.ToString)

        If report_editor IsNot Nothing Then

            report_editor.DisplayScale = CType(v / 100.0, Single)

        End If

    End Sub

    Private Sub report_portrait(ByVal sender As Object, ByVal e As EventArgs) Handles btn_print_orientation_portrait.Click

        ' Orientation is kept on printer and copied into each document built for printing.
        printer.Landscape = False

    End Sub

    Private Sub report_landscape(ByVal sender As Object, ByVal e As EventArgs) Handles btn_print_orientation_landscape.Click
        printer.Landscape = True
    End Sub

    Private Sub bring_selection_to_front(ByVal sender As Object, ByVal e As EventArgs) Handles mi_arrange_to_front.Click
        report_editor.BringSelectionToFront()
    End Sub

    Private Sub send_selection_to_back(ByVal sender As Object, ByVal e As EventArgs) Handles mi_arrange_to_back.Click
        report_editor.SendSelectionToBack()
    End Sub

    Private Sub bring_selection_forward(ByVal sender As Object, ByVal e As EventArgs) Handles mi_arrange_forward.Click
        report_editor.bringSelectionForward()
    End Sub

    Private Sub bring_selection_backward(ByVal sender As Object, ByVal e As EventArgs) Handles mi_arrange_backward.Click
        report_editor.SendSelectionBackward()
    End Sub

    ''' <summary>
    ''' Moves the template browse position; sync_printer_controls is what enables these buttons only
    ''' inside the collection's range.
    ''' </summary>
    Private Sub select_previous_report_page(ByVal sender As Object, ByVal e As EventArgs) Handles btn_preivous_page.Click
        printer.TemplateIndex -= 1
    End Sub

    Private Sub select_next_report_page(ByVal sender As Object, ByVal e As EventArgs) Handles btn_next_page.Click
        printer.TemplateIndex += 1
    End Sub

    Private Sub showSettings(ByVal sender As Object, ByVal e As EventArgs) Handles btn_settings.Click

        ' The dialog receives the report's own ReportSettings object together with _global.
        Dim rsf As ReportSettingsForm = New ReportSettingsForm(Me._global, Me.printer.Report.ReportSettings)

        rsf.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' An empty report gets its first page; otherwise the new page goes right after the selected
    ''' one.
    ''' </summary>
    Private Sub add_page(ByVal sender As Object, ByVal e As EventArgs) Handles btn_page_add.Click

        Dim p As ReportPage
        Dim index As Integer

        If Me.printer.Report.Count = 0 Then

            Me.printer.Report.Add(New ReportPage)

        Else

            p = Me.ReportPageBrowser1.SelectedPage
            index = Me.printer.Report.IndexOf(p)
            Me.printer.Report.Insert(index + 1, New ReportPage)

        End If

    End Sub

    ''' <summary>
    ''' For templates, builds a new Report from the template and the object matching the report
    ''' type, and wraps it in a new ReportPrintDocument that carries TemplateIndex as
    ''' SelectionIndex. For other reports, printer itself is returned with SelectionIndex set to the
    ''' edited page. In both cases paper, orientation and a page range covering every page are then
    ''' applied.
    ''' </summary>
    Private Function print_document_builder() As ReportPrintDocument

        Dim rpd As ReportPrintDocument

        ' printer is the result unless the template branch replaces it.
        rpd = Me.printer

        If Me.printer.Report.Template Then

            Select Case Me.printer.Report.Type

                Case Report.ReportType.ProjectReport
                    rpd = New ReportPrintDocument(New Report(Me.printer.Report, _global.ActiveProject))

                Case Report.ReportType.ScenarioReport
                    rpd = New ReportPrintDocument(New Report(Me.printer.Report, Me.mScenario))

                Case Report.ReportType.RingSetReport
                    rpd = New ReportPrintDocument(New Report(Me.printer.Report, Me.mRingSet))

                Case Report.ReportType.BlastReport
                    rpd = New ReportPrintDocument(New Report(Me.printer.Report, Me.mBlast))

            End Select

            rpd.SelectionIndex = Me.printer.TemplateIndex
            ' Measurement is turned off while project, scenario, ring set, blast and printer
            ' settings are assigned, and turned back on afterwards.
            rpd.SuspendMeasurement = True

            rpd.Project = _global.ActiveProject

            rpd.Scenario = Me.mScenario
            rpd.RingSet = Me.mRingSet
            rpd.Blast = Me.mBlast

            rpd.PrinterSettings = Me.printer.PrinterSettings
            rpd.SuspendMeasurement = False

        Else

            ' With no page open in the editor, SelectionIndex stays unchanged.
            If Me.report_editor.Page IsNot Nothing Then

                Dim i As Integer = Me.printer.Report.IndexOf(Me.report_editor.Page)
                rpd.SelectionIndex = i

            End If

        End If

        ' Paper size is set on the document, its default page settings and its printer settings,
        ' so all three agree.
        rpd.PaperSize = Me.printer.PaperSize

        rpd.DefaultPageSettings.PaperSize = Me.printer.PaperSize
        rpd.DefaultPageSettings.Landscape = Me.printer.DefaultPageSettings.Landscape

        rpd.PrinterSettings.DefaultPageSettings.PaperSize = Me.printer.PaperSize
        ' The print range spans the whole built report. Example: a 4-page report gives minimum and
        ' from 1, maximum and to 4.
        rpd.PrinterSettings.MinimumPage = 1
        rpd.PrinterSettings.FromPage = 1
        rpd.PrinterSettings.MaximumPage = rpd.Report.Count
        rpd.PrinterSettings.ToPage = rpd.Report.Count

        Return rpd

    End Function

#Region " Item Insertion Actions "

    ''' <summary>
    ''' Has no Handles clause; it sets the same insertion type as insert_picture_text.
    ''' </summary>
    Private Sub insert_image(ByVal sender As Object, ByVal e As EventArgs)
        Me.report_editor.InsertionType = GetType(ImageReportItem)
    End Sub

    Private Sub insert_text_area(ByVal sender As Object, ByVal e As EventArgs) Handles mi_item_text.Click
        ' Sets the item type that report_editor is told to insert.
        Me.report_editor.InsertionType = GetType(TextItem)
    End Sub

    Private Sub insert_picture_text(ByVal sender As Object, ByVal e As EventArgs) Handles mi_item_image.Click
        Me.report_editor.InsertionType = GetType(ImageReportItem)
    End Sub

#End Region

End Class
