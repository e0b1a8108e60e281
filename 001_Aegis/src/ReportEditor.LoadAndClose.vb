' Sets up and tears down the report editor form: the constructor stores the report and picks which
' owner collection keeps its saved form, and the Load handler checks the report, clones it into a
' print document, configures the ribbon by report type, then builds the page editor and wires its
' events. Selection and item-property events from the page editor enable ribbon groups and refresh
' the layout grids and views. Load must run in order: the clone must exist before
' PopulatePrinterSettings and InitializeReportPageEditor, and report_editor must exist before its
' handlers are attached. On closing, m_report_changed decides whether the user is asked to save,
' and FormClosed disposes template reports and the theme bindings.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports UUBase.Common.DataStructures
Imports UUBase.Common

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Holds the working clone of the report as printer.Report; it stays Nothing if Load exits
    ''' early, which CurrentReport and Form1_FormClosed both check for.
    ''' </summary>
    Dim printer As ReportPrintDocument
    Dim report_editor As ReportPageEditor

    ''' <summary>
    ''' The report handed to the constructor; Load edits only a clone of it, so it keeps its content
    ''' until disposed in Form1_FormClosed for templates.
    ''' </summary>
    Dim _report As Report
    Dim wait_image_gallery As GalleryBuilder2(Of GalleryImageItem)
    ''' <summary>
    ''' Backing field of RibbonColorScheme; an assignment equal to its current value, including the
    ''' field's initial default, changes no panel colour and raises no event.
    ''' </summary>
    Dim ribbon_color_scheme As Theme.SupportedStyle

    ' The report as it was last saved, its saved (binary) form, and whether it changed since.
    Private m_old_report As Report
    Private m_breport As BinaryReport
    ''' <summary>
    ''' Read here only by ReportEditor_Closing to decide whether to ask about saving.
    ''' </summary>
    Private m_report_changed As Boolean
    ' The one of these that keeps the report's saved form (by the report's type); with none, the
    ' active project keeps it (SaveReportAsProject).
    Private m_ringset_binary As UIInterfaces.IBinaryReportsCollection
    Private m_blast_binary As UIInterfaces.IBinaryReportsCollection
    Private m_scenario_binary As UIInterfaces.IBinaryReportsCollection
    Private m_Project_binary As UIInterfaces.IBinaryReportsCollection

    ''' <summary>
    ''' Opens the editor on a report of the scenario, ring set or blast given (the project's when
    ''' they are Nothing); binaryReport is its saved form in their report list (Nothing for a new
    ''' report or a template).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario, ringSet As RingSet, blast As Blast, report As Report, binaryReport As BinaryReport)
        MyBase.New(globalSettings)
        InitializeComponent()
        _report = report
        m_old_report = report
        m_breport = binaryReport
        mScenario = scenario
        mRingSet = ringSet
        mBlast = blast
        ' Only the collection matching the report's type is set and the other three stay Nothing;
        ' with a Nothing report none is set, and for a project report a Nothing globalSettings
        ' also leaves m_Project_binary Nothing through the ?. operator.
        If report IsNot Nothing Then
            Select Case report.Type
                Case Report.ReportType.RingSetReport
                    m_ringset_binary = ringSet
                Case Report.ReportType.BlastReport
                    m_blast_binary = blast
                Case Report.ReportType.ScenarioReport
                    m_scenario_binary = scenario
                Case Report.ReportType.ProjectReport
                    m_Project_binary = globalSettings?.ActiveProject
            End Select
        End If
        ' The handlers are attached here rather than with Handles clauses, so they take effect
        ' only for instances built through this constructor.
        AddHandler Load, AddressOf ReportEditor_Load
        AddHandler FormClosing, AddressOf ReportEditor_Closing
        AddHandler FormClosed, AddressOf Form1_FormClosed
    End Sub

    Private Sub ReportEditor_Load(sender As Object, e As EventArgs)
        ' A report with no pages closes before printer and _globalBindings are created, so
        ' FormClosed's printer check skips disposal and its ?. skips the bindings.
        If _report IsNot Nothing AndAlso _report.Count < 1 Then
            MessageBox.Show(My.Resources.UI_Strings.str_No_pages_could_be_generated_for_the, My.Resources.UI_Strings.str_Problem_loading_the_report, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If

        Pro_AdvancedCostingChange(_global.License)

        ' The editor follows the program's theme: its panels take the theme's style, the splitters its panel colour.
        _globalBindings = New CalteNor.Common.Databinding.RecursiveDataBindingController(_global)
        ' The first binding drives the RibbonColorScheme setter, which recolours ClientPanel1 and
        ' ReportPageBrowser1; all three bindings are released in Form1_FormClosed.
        _globalBindings.BindingProperty(NameOf(GlobalSettings.Theme)).Add(Me, NameOf(RibbonColorScheme), Theme.PI_APPLICATIONSTYLE_UI)
        _globalBindings.BindingProperty(NameOf(GlobalSettings.Theme)).Add(Splitter1, "BackColor", Theme.PANEL_COLOR_PROPERTY_IDENTIFIER)
        _globalBindings.BindingProperty(NameOf(GlobalSettings.Theme)).Add(Splitter2, "BackColor", Theme.PANEL_COLOR_PROPERTY_IDENTIFIER)

        Try
            ' The editor works on a clone, so _report stays untouched while editing and
            ' printer.Report is the working copy. If there is no default printer, the editor
            ' closes here, as the page editor cannot be set up without it.
            printer = New ReportPrintDocument(_report.Clone)
        Catch ec As ReportPrintDocument.AegisDefaultPrinterException
            MessageBox.Show(ec.Message, My.Resources.UI_Strings.str_Printer_Issue, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.Close()
            Exit Sub
        End Try

        ' Templates get a fixed template title, other reports the editing title with the report ID
        ' appended; each type hides the insert buttons that do not apply, and the explosives menu
        ' stays visible only for project reports.
        Select Case _report.Type
            Case Report.ReportType.ProjectReport
                Text = If(_report.Template, My.Resources.UI_Strings.str_Report_Template_Editor_Project, My.Resources.UI_Strings.str_Editing_Project_Report & _report.ID)
            Case Report.ReportType.ScenarioReport
                Text = If(_report.Template, My.Resources.UI_Strings.str_Report_Template_Editor_Scenario, My.Resources.UI_Strings.str_Editing_Scenario_Report & _report.ID)
                btn_items_ring.Visible = False
                btn_items_slot.Visible = False
                mi_project_explosives.Visible = False
            Case Report.ReportType.RingSetReport
                Text = If(_report.Template, My.Resources.UI_Strings.str_Report_Template_Editor_Ring_Set, My.Resources.UI_Strings.str_Editing_Ring_Set_Report & _report.ID)
                btn_items_scenario.Visible = False
                btn_items_blast.Visible = False
                mi_project_explosives.Visible = False
            Case Report.ReportType.BlastReport
                Text = If(_report.Template, My.Resources.UI_Strings.str_Report_Template_Editor_Blast_Report, My.Resources.UI_Strings.str_Editing_Blast_Report & _report.ID)
                btn_items_scenario.Visible = False
                mi_project_explosives.Visible = False
        End Select

        ' Blast reports are the only type that hides the ring diameter item.
        If _report.Type = Report.ReportType.BlastReport Then
            mi_ring_diameter.Visible = False
        End If


        ' Page navigation and print layout controls (orientation, paper, interleaving) are shown
        ' only when editing a template.
        If Not _report.Template Then
            btn_next_page.Visible = False
            btn_preivous_page.Visible = False
            lbl_ring_browser_index.Visible = False
            btn_print_orientation.Visible = False
            cbo_print_select_paper.Visible = False
            chb_print_interleave_pages.Visible = False
        End If

        ' printer is always set at this point, since the Try above either assigned it or closed
        ' the form and exited.
        If printer IsNot Nothing AndAlso printer.Report IsNot Nothing Then
            ' This is set before the CheckedChanged handler is attached further down, so loading
            ' the stored value does not run chb_print_interleave_pages_CheckChanged.
            chb_print_interleave_pages.Checked = printer.Report.InterleavePages
        End If

        ' Must follow the printer's creation, because PopulatePrinterSettings reads
        ' printer.PrinterSettings to preselect a printer.
        PopulatePrinterSettings()
        InitializeReportPageEditor()

        ' InitializeReportPageEditor must have set report_editor by now; the scroll area adds a 20
        ' px margin, so an 800 x 1100 editor gives 820 x 1120.
        ClientPanel1.AutoScrollMinSize = New Size(report_editor.Width + 20, report_editor.Height + 20)

        AddHandler report_editor.SaveImageToGallery, AddressOf btn_report_image_gallery_add_Click
        AddHandler report_editor.SelectionChanged, AddressOf ReportEditorSelectionChanged
        AddHandler report_editor.SelectedItemsCollection.ElementPropertyChanged, AddressOf HandlePlanElementChanged

        ' Builds the image gallery from the global report image gallery and attaches it to the
        ' gallery button; choosing an item runs GalleryBuilder_ItemClicked.
        wait_image_gallery = New GalleryBuilder2(Of GalleryImageItem)(_global.ReportImageGallery, My.Resources.UI_Strings.str_Gallery_Item, My.Resources.UI_Strings.str_calmeZo_Aegis_Gallery_Item, False) With {.HeaderText = My.Resources.UI_Strings.str_Gallery_Images, .RemoveIcon = My.Resources.picture_delete_16x16}
        wait_image_gallery.AttachToButtonSpecial(btn_items_gallery, rc_report_items.Font)
        AddHandler wait_image_gallery.ItemSelected, AddressOf GalleryBuilder_ItemClicked
        AddHandler chb_print_interleave_pages.CheckedChanged, AddressOf chb_print_interleave_pages_CheckChanged
        ' The ribbon groups are laid out again after the visibility changes above so hidden
        ' buttons leave no gaps.
        Application.VisualStyleState = VisualStyles.VisualStyleState.ClientAndNonClientAreasEnabled
        rc_save.RecalcLayout()
        rc_printing.RecalcLayout()

        rc_report_items.RecalcLayout()
        RibbonPanel1.PerformLayout()

    End Sub

    ''' <summary>
    ''' The LINQ queries are deferred, so each Count call re-enumerates the current selection.
    ''' </summary>
    Private Sub ReportEditorSelectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' The arrange, delete and clipboard items and the property grid follow the page editor's
        ' SelectedItems change (OnPageEditorPropertyChanged). The checks below run for any sender.

        btn_ring_view_grid.Visible = (From s In report_editor.SelectedItemsCollection Where TypeOf s Is PlanViewItem OrElse TypeOf s Is BlastPlanViewItem OrElse TypeOf s Is RingViewItem).Count > 0

        ' Long section views count here but not for the grid button; for example two RingViewItems
        ' selected show the grid button but hide the settings button, which needs exactly one.
        Dim ring_view_selected = From s In report_editor.SelectedItemsCollection Where TypeOf s Is RingViewItem OrElse TypeOf s Is BlastPlanViewItem OrElse TypeOf s Is PlanViewItem OrElse TypeOf s Is LongSectionView
        btn_ring_view_item_settings.Visible = ring_view_selected.Count = 1

        If ring_view_selected.Count > 0 Then
            UpdateRingLayoutGrid()
        End If

        Dim hole_table_selection = From s In report_editor.SelectedItemsCollection Where TypeOf s Is HoleTableItem
        Dim cad_selected As IEnumerable(Of IReportItem) = From s In report_editor.SelectedItemsCollection Where TypeOf s Is CadViewItem

        ' The CAD pan, zoom and scale controls are refreshed only when a CAD view is among the
        ' selection; otherwise they keep their last values.
        If cad_selected.Count > 0 Then
            UpdateCadView_pan()
            UpdateCadView_zoom()
            UpdateCadView_scale()
        End If

        Dim slot_selected = From s In report_editor.SelectedItemsCollection Where TypeOf s Is SlotViewItem

        If slot_selected.Count > 0 Then
            UpdateLayoutGrid()
            UpdateSlotView()
            UpdateSlotView_zoom()
        End If


        ' Each ribbon group is enabled exactly when at least one item of its kind is selected.
        update_grid_glyphs(slot_selected.Count > 0, cad_selected.Count > 0, hole_table_selection.Count > 0)

    End Sub

    ''' <summary>
    ''' The slot view, CAD view and hole options of the ribbon act on the selected items of their
    ''' kind: each group is enabled while such an item is selected.
    ''' </summary>
    Private Sub update_grid_glyphs(slotSelected As Boolean, cadSelected As Boolean, holeTableSelected As Boolean)
        rc_slot_viewing_options.Enabled = slotSelected
        rc_cad_viewing_options.Enabled = cadSelected
        rc_hole.Enabled = holeTableSelected
    End Sub

    Private Sub HandlePlanElementChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of IReportItem).ElementPropertyChangedEventArgs)
        ' Only the listed property names trigger a refresh; any other property change on these
        ' item types is ignored here.
        If TypeOf e.Element Is SlotViewItem Then
            If e.PropertyName = SlotViewItem.SHOW_GRID_PROPERTY_IDENTIFIER Then
                UpdateLayoutGrid()
            End If
        End If

        If TypeOf e.Element Is PlanViewItem Then
            If e.PropertyName = PlanViewItem.PI_DISPLAY_SETTINGS Then
                UpdateRingLayoutGrid()
            End If
        End If

        If TypeOf e.Element Is BlastPlanViewItem Then
            If e.PropertyName = NameOf(BlastPlanViewItem.DisplaySettings) Then
                UpdateRingLayoutGrid()
            End If
        End If


        If TypeOf e.Element Is RingViewItem Then
            If e.PropertyName = RingViewItem.PI_DISPLAY_SETTINGS Then
                UpdateRingLayoutGrid()
            End If
        End If

        ' Timing items are re-measured only on a context change, not on other property changes.
        Dim timing As BlastTimingItem = TryCast(e.Element, BlastTimingItem)

        If timing IsNot Nothing Then
            If e.PropertyName = BlastTimingItem.PI_CONTEXT_CHANGED Then
                ' Measure needs a Graphics, so one is borrowed from the form and disposed at once
                ' after a context change.
                Using gr = Me.CreateGraphics
                    timing.Measure(gr)
                End Using
            End If
        End If

    End Sub


    Public Property RibbonColorScheme As Theme.SupportedStyle
        Get
            Return ribbon_color_scheme
        End Get
        Set(value As Theme.SupportedStyle)
            If ribbon_color_scheme = value Then Exit Property
            ribbon_color_scheme = value

            ' Blue and Silver map to their own panel colour; every other supported style falls
            ' through to Black.
            Select Case ribbon_color_scheme
                Case Theme.SupportedStyle.Office2007Blue
                    ClientPanel1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Blue
                    ReportPageBrowser1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Blue
                Case Theme.SupportedStyle.Office2007Silver
                    ClientPanel1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Silver
                    ReportPageBrowser1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Silver
                Case Else
                    ClientPanel1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Black
                    ReportPageBrowser1.PanelThemeColor = CalteNor.Components.ClientPanel.ThemeColor.Black
            End Select

            ' Raised only when the value actually changes, because equal assignments return early.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(RibbonColorScheme)))
        End Set
    End Property

    Public ReadOnly Property CurrentReport As Report
        Get
            ' Returns the working clone, not the report passed in, and Nothing before Load has
            ' created the printer.
            If printer Is Nothing OrElse printer.Report Is Nothing Then
                Return Nothing
            End If
            Return printer.Report
        End Get
    End Property

    Private Sub ClientPanel1_Click(sender As Object, e As EventArgs) Handles ClientPanel1.Click
        If report_editor IsNot Nothing Then
            report_editor.Focus()
        End If
    End Sub

    Private Sub ClientPanel1_MouseWheel(sender As Object, e As MouseEventArgs) Handles ClientPanel1.MouseWheel
        ClientPanel1.Invalidate()
    End Sub

    Private Sub ZoomPageIn(sender As Object, e As EventArgs) Handles ClientPanel1.ZoomIn
        ' The zoom step is clamped at the slider maximum; for example value 95, step 10 and
        ' maximum 100 give 100 rather than 105.
        slider_page_zoom.Value = System.Math.Min(slider_page_zoom.Maximum, slider_page_zoom.Value + slider_page_zoom.Step)
    End Sub

    Private Sub ZoomPageOut(sender As Object, e As EventArgs) Handles ClientPanel1.ZoomOut
        slider_page_zoom.Value = System.Math.Max(slider_page_zoom.Minimum, slider_page_zoom.Value - slider_page_zoom.Step)
    End Sub

    Private Sub item_line_Click(sender As Object, e As EventArgs) Handles mi_item_line.Click
        ' All three line menu items insert a LineReportItem; the InsertionParameter of 0, 1 or 2
        ' set by these handlers is all that differs between them.
        report_editor.InsertionParameter = 0
        report_editor.InsertionType = GetType(LineReportItem)
    End Sub

    Private Sub arrow_line_Click(sender As Object, e As EventArgs) Handles mi_line_arrow.Click
        report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(LineReportItem)
    End Sub

    Private Sub double_arrow_line_Click(sender As Object, e As EventArgs) Handles mi_line_double_arrow.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(LineReportItem)
    End Sub

    Private Sub item_dimension_Click(sender As Object, e As EventArgs) Handles mi_item_dimension.Click
        report_editor.InsertionType = GetType(DimensionReportItem2)
    End Sub

    Private Sub item_scale_Click(sender As Object, e As EventArgs) Handles mi_item_scale.Click
        report_editor.InsertionType = GetType(DrawingScaleReportItem)
    End Sub

    Private Sub item_table_Click(sender As Object, e As EventArgs) Handles mi_blast_sequence_table.Click
        report_editor.InsertionType = GetType(BlastTimingItem)
    End Sub

    Private Sub ReportEditor_Closing(sender As Object, e As FormClosingEventArgs)
        ' No prompt is shown unless m_report_changed is True; the message differs for templates
        ' and reports.
        If m_report_changed Then
            Dim title As String = My.Resources.UI_Strings.str_Closing_Report_Editor_Save_Changes
            Dim msg As String = String.Empty

            If printer.Report.Template Then
                msg = My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to1
            Else
                msg = My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to2
            End If

            Dim prompt = MessageBox.Show(Me, msg, title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            ' Cancel keeps the form open by setting e.Cancel; No lets it close without saving.
            If prompt = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf prompt = DialogResult.No Then

                Exit Sub
            ElseIf prompt = DialogResult.Yes Then
                'Save the report
                SaveReport(e)
            End If
        End If
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As EventArgs)
        ' Both the original and the working clone are disposed only for templates; for other
        ' reports neither is disposed here.
        If printer IsNot Nothing AndAlso printer.Report.Template Then
            If _report IsNot Nothing Then
                _report.Dispose()
            End If

            If printer IsNot Nothing AndAlso printer.Report IsNot Nothing Then
                printer.Report.Dispose()
            End If
        End If
        ' _globalBindings is Nothing when Load exited before creating it, which the ?. operator
        ' allows for.
        _globalBindings?.Dispose()
    End Sub

    Private Sub PopulatePrinterSettings()
        ' The selection is cleared before the items so no stale printer stays selected while the
        ' list is rebuilt.
        cbo_print_select_printer.SelectedItem = Nothing
        cbo_print_select_printer.Items.Clear()


        ' One Graphics object measures every printer name and is disposed once the loop ends.
        Using g = CreateGraphics()

            For Each item As String In Drawing.Printing.PrinterSettings.InstalledPrinters

                Dim printer_settings As New Drawing.Printing.PrinterSettings With {.PrinterName = item}
                ' Printers whose settings report invalid are left out of the list altogether.
                If printer_settings.IsValid Then
                    Dim combo_item = New DevComponents.Editors.ComboItem(item) With {.Tag = item}

                    Dim text_size = g.MeasureString(item, Font)
                    ' The drop-down grows to the widest name plus 10 px; for example a name
                    ' measuring 180.4 px with a 150 px drop-down gives CInt(190.4) = 190.
                    If text_size.Width + 10 > cbo_print_select_printer.DropDownWidth Then
                        cbo_print_select_printer.DropDownWidth = CInt(text_size.Width + 10)
                    End If
                    cbo_print_select_printer.Items.Add(combo_item)
                    ' The case-sensitive String.Equals selects the entry whose name matches the
                    ' print document's current printer; if none matches, nothing stays selected.
                    If String.Equals(printer.PrinterSettings.PrinterName, item) Then
                        cbo_print_select_printer.SelectedItem = combo_item
                    End If
                End If
            Next
        End Using

    End Sub

End Class
