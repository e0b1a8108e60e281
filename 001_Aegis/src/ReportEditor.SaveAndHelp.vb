' Handles the report editor's scale controls for selected CAD and slot views, the menu items that
' pick the next item type to insert, license-driven visibility of costing menus, help links and
' saving. Saving depends on whether the report is a template: templates go to template files, and
' other reports are stored as binaries inside a ring set, blast, scenario or project. Both save
' paths call SaveReportAsTo, which asks for an ID when needed and checks it against existing
' reports. Edits set m_report_changed, and a successful save clears it, which is what disables the
' Save button.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.AegisMessageBox
Imports calmeZo.Aegis.UI.StringExtensions
Imports calmeZo.Common.Warnings
Imports calmeZo.Engineering.Library
Imports Aegis.My.Resources
Imports CalteNor.Properties
Imports UUBase.Common
Imports UUBase.Common.DataStructures
Imports UUBase.Common.ProgressFeedBack
Imports UUBase.Extensions
Imports UUBase.Licensing.Entities

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Switches every selected CAD view between automatic and fixed scale. A scale of 0 marks
    ''' automatic mode, and unchecking copies the viewport's current ratio as the fixed scale.
    ''' </summary>
    Private Sub chb_cad_view_automatic_CheckedChanged(sender As Object, e As EventArgs) Handles chb_cad_view_automatic.CheckedChanged
        If report_editor Is Nothing OrElse report_editor.SelectedItems.Count() = 0 Then Return
        ' Other selected item types are ignored, so a mixed selection only changes its CAD views.
        For Each item In report_editor.SelectedItemsCollection.Where(Function(i) TypeOf (i) Is CadViewItem)
            With CType(item, CadViewItem)
                If .Viewport Is Nothing Then Return
                .Scale = If(chb_cad_view_automatic.Checked, 0, .Viewport.Ratio)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Does the same for selected slot views. The 0 written here is what the slider handler below
    ''' checks for.
    ''' </summary>
    Private Sub chb_slot_view_automatic_CheckedChanged(sender As Object, e As EventArgs) Handles chb_slot_view_automatic.CheckedChanged
        If report_editor Is Nothing OrElse report_editor.SelectedItems.Count() = 0 Then Return
        For Each item In report_editor.SelectedItemsCollection.Where(Function(i) TypeOf (i) Is SlotViewItem)
            With CType(item, SlotViewItem)
                If .Viewport Is Nothing Then Return
                .Scale = If(chb_slot_view_automatic.Checked, 0, .Viewport.Ratio)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Applies the slider to selected slot views that already have a fixed scale.
    ''' </summary>
    Private Sub slider_slot_view_ValueChanged(sender As Object, e As EventArgs) Handles slider_slot_view.ValueChanged
        If report_editor Is Nothing Then Return
        If report_editor.SelectedItems.Count() = 0 Then Return
        ' The slider works in thousandths, so a value of 2500 gives a scale of 2.5.
        Dim slot_scale As Single = slider_slot_view.Value / 1000.0F
        For Each item In report_editor.SelectedItemsCollection.Where(Function(i) TypeOf (i) Is SlotViewItem)
            Dim slot_view = TryCast(item, SlotViewItem)
            ' Views with Scale 0 are in automatic mode and keep it. Moving the slider does not
            ' switch them back to a fixed scale.
            If slot_view IsNot Nothing AndAlso slot_view.Viewport IsNot Nothing AndAlso slot_view.Scale > 0 Then
                slot_view.Scale = slot_scale
            End If
        Next
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Close()
    End Sub

    ''' <summary>
    ''' Each of these menu handlers only arms the editor. The item is created later, when the editor
    ''' uses InsertionType and InsertionParameter.
    ''' </summary>
    Private Sub mi_ringset_hole_table_Click(sender As Object, e As EventArgs) Handles mi_ringset_hole_table.Click
        report_editor.InsertionType = GetType(HoleTableItem)
        ' The hole table is armed with parameter 1. The property, comparison, legend, azimuth and
        ' diameter items below set no parameter and keep whatever value is already there.
        report_editor.InsertionParameter = 1
    End Sub

    Private Sub mi_ringset_technical_data_Click(sender As Object, e As EventArgs) Handles mi_ringset_properties.Click
        report_editor.InsertionType = GetType(RingSetPropertiesItem)
    End Sub

    Private Sub mi_ring_azimuth_Click(sender As Object, e As EventArgs) Handles mi_ring_azimuth.Click
        report_editor.InsertionType = GetType(AzimuthDisplayReportItem)
    End Sub

    Private Sub mi_project_legend_Click(sender As Object, e As EventArgs) Handles mi_project_legend.Click
        report_editor.InsertionType = GetType(LegendTableItem)
    End Sub

    Private Sub mi_project_comparison_Click(sender As Object, e As EventArgs) Handles mi_project_comparison.Click
        report_editor.InsertionType = GetType(ComparisonTableItem)
    End Sub

    Private Sub mi_ringset_length_diameter_Click(sender As Object, e As EventArgs) Handles mi_ringset_length_diameter.Click
        report_editor.InsertionType = GetType(DiameterTableItem)
    End Sub

    Private Sub mi_project_reference_line_Click(sender As Object, e As EventArgs) Handles mi_project_reference_line.Click
        report_editor.InsertionType = GetType(ReferenceLineInfoTable)
        ' The reference line table gets a parameter that depends on the report type: project 1,
        ' scenario 2, ring set 3, blast 4, and 5 for any other type.
        Select Case printer.Report.Type
            Case Report.ReportType.ProjectReport
                report_editor.InsertionParameter = 1
            Case Report.ReportType.ScenarioReport
                report_editor.InsertionParameter = 2
            Case Report.ReportType.RingSetReport
                report_editor.InsertionParameter = 3
            Case Report.ReportType.BlastReport
                report_editor.InsertionParameter = 4
            Case Else
                report_editor.InsertionParameter = 5
        End Select
    End Sub

    ''' <summary>
    ''' Shows or hides all cost-related report items together, depending on the AdvancedCosting flag
    ''' of the analyzer license.
    ''' </summary>
    Private Sub Pro_AdvancedCostingChange(value As AegisLicense)
        ' If there is no license or no analyzer license, the null-conditional chain gives Nothing,
        ' and that becomes False, which hides every cost item.
        Dim b As Boolean = If(value?.CurrentAnalyzerLicense?.AdvancedCosting, False)
        mi_project_compare_scenario_costs.Visible = b
        mi_project_compare_ringset_costs.Visible = b
        mi_project_compare_explosive_costs.Visible = b
        mi_project_compare_detonator_costs.Visible = b
        mi_project_compare_primer_costs.Visible = b
        mi_scenario_costs.Visible = b
        mi_scenario_ring_costs_summary.Visible = b
        mi_scenario_ring_costs.Visible = b
        mi_scenario_blast_costs.Visible = b
        mi_scenario_explosive_cost.Visible = b
        mi_scenario_primer_cost.Visible = b
        mi_scenario_detonator_cost.Visible = b
        mi_ringset_costs.Visible = b
        mi_ringset_ring_costs.Visible = b
        mi_ringset_explosive_costs.Visible = b
        mi_ringset_primer_costs.Visible = b
        mi_ringset_detonator_costs.Visible = b
        mi_ring_costs.Visible = b
        mi_ring_context_hole_costs.Visible = b
        mi_ring_explosive_costs.Visible = b
        mi_ring_primer_costs.Visible = b
        mi_ring_detonator_costs.Visible = b
        mi_blast_costs.Visible = b
        mi_blast_explosive_costs.Visible = b
        mi_blast_detonator_costs.Visible = b
        mi_blast_primer_costs.Visible = b
        mi_slot_costs.Visible = b
        mi_slot_explosive_costs.Visible = b
        mi_slot_detonator_costs.Visible = b
        mi_slot_primer_costs.Visible = b
    End Sub

    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        ' Raises the menu item's click, so the toolbar button and the menu open the same help
        ' topic through one handler.
        mi_help_editor.RaiseClick()
    End Sub

    Private Sub m_btn_help_basic_parts_Click(sender As Object, e As EventArgs) Handles mi_help_editor.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_REPORT_EDITOR_WINDOW___BASIC_PARTS)
    End Sub

    Private Sub m_btn_report_items_Click(sender As Object, e As EventArgs) Handles mi_help_items.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_REPORT_ITEMS)
    End Sub

    Private Sub btn_save_as_Click(sender As Object, e As EventArgs) Handles btn_save_as.Click
        ' Save As only does something for templates. For a non-template report this handler
        ' changes nothing.
        If printer.Report.Template Then 'This is a template, save as should make copy
            ' The clone keeps the ID, file name and description so they can be restored if the
            ' user cancels.
            Dim optional_old_report = printer.Report.Clone() 'Clone existing report before we overwrite it

            ' Clearing FileName makes SaveReportAndProject save through SaveReportTemplateOfType,
            ' which gives the copy its own file instead of overwriting the template it was opened
            ' from.
            printer.Report.FileName = String.Empty
            ' Passing a non-empty name forces SaveReportAsTo to show the naming dialog, even
            ' though the report already has an ID.
            SaveReportAndProject(Nothing, String.Format(UI_Strings.str_Report_ID, printer.Report.ID))

            ' The file name stays empty only when the dialog was cancelled, because only the save
            ' branch assigns it.
            If String.IsNullOrEmpty(printer.Report.FileName) Then 'user has clicked cancel so we should set the report back to what it was.
                printer.Report.ID = optional_old_report.ID
                printer.Report.FileName = optional_old_report.FileName
                printer.Report.Description = optional_old_report.Description
            Else
                m_old_report = optional_old_report 'Save oldreport since we might need it
            End If

            ' m_report_changed is cleared only after a completed save, so the Save button is
            ' disabled only then.
            If Not m_report_changed Then
                btn_save.Enabled = False
                Return
            End If
        End If
    End Sub

    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        ' Passing Nothing tells the save path it was not called from form closing, so a cancelled
        ' dialog can't cancel a close.
        SaveReport(Nothing)
        If Not m_report_changed Then
            btn_save.Enabled = False
            Return
        End If
    End Sub

    ''' <summary>
    ''' Chooses the save path. Non-template reports live inside a binary owner, and templates live
    ''' in their own files.
    ''' </summary>
    Private Sub SaveReport(ByVal a As FormClosingEventArgs)
        If Not printer.Report.Template Then
            SaveReportAsProject(a)
        Else
            SaveReportAndProject(a)
        End If
    End Sub

    Private Sub SaveReportAsProject(ByVal a As FormClosingEventArgs)
        If m_breport Is Nothing OrElse CurrentReport Is Nothing Then Return

        ' When several owners are set, the last assignment wins. The priority is project, then
        ' scenario, then blast, then ring set.
        Dim reports As IList(Of BinaryReport) = Nothing
        If m_ringset_binary IsNot Nothing Then reports = m_ringset_binary.BinaryReports
        If m_blast_binary IsNot Nothing Then reports = m_blast_binary.BinaryReports
        If m_scenario_binary IsNot Nothing Then reports = m_scenario_binary.BinaryReports
        If m_Project_binary IsNot Nothing Then reports = m_Project_binary.BinaryReports
        ' The active project is used only when no ring set, blast, scenario or project binary was given.
        If m_ringset_binary Is Nothing AndAlso m_blast_binary Is Nothing AndAlso m_scenario_binary Is Nothing Then
            If m_Project_binary Is Nothing AndAlso _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing Then
                reports = _global.ActiveProject.BinaryReports
            End If
        End If

        If reports IsNot Nothing Then
            ' The reports already stored are converted so their IDs can be checked when a new name
            ' is chosen. A Nothing result becomes an empty list, which means no names clash.
            Dim simple_reports As IList(Of Report) = BinaryReport.ConvertBinaryReportsToReports(reports)
            If simple_reports Is Nothing Then simple_reports = New List(Of Report)

            Dim diag = SaveReportAsTo(simple_reports, a)
            Select Case diag
                Case DialogResult.Yes
                    'User has chosen to exit without saving
                Case DialogResult.No 'User has decided not to exit
                    If a IsNot Nothing Then a.Cancel = True
                ' This branch also receives None, which SaveReportAsTo returns when the report can
                ' be saved, whether it already had an ID or one was just accepted.
                Case Else

                    ' Both thumbnails, 48×48 and 256×256, are made from element 0 of the report.
                    Me.CurrentReport.Thumbnail = printer.generateThumbnail(CurrentReport(0), 48, 48)
                    CurrentReport.LargeThumbnail = printer.generateThumbnail(CurrentReport(0), 256, 256)

                    Dim binary_report = New BinaryReport(CurrentReport)
                    ' The previous binary m_breport is passed together with the new one so the
                    ' owner's collection is updated for this report.
                    BinaryReport.UpdateReportInCollection(binary_report, m_breport, reports)

                    If a IsNot Nothing Then
                        'Do nothing this is a normal dispose
                    Else

                        ' When not closing, the new binary becomes m_breport, so the next save
                        ' updates this entry rather than the earlier one.
                        m_old_report = CurrentReport
                        m_breport = binary_report
                    End If
                    m_report_changed = False
            End Select
        End If
    End Sub

    Private Sub SaveReportAndProject(ByVal a As FormClosingEventArgs, Optional ByVal newName As String = "")
        ' Loads the existing templates of the same type only for the ID check. They are disposed
        ' as soon as the dialog is done.
        Dim reports = ReportBinarySaveFactory.LoadReportTemplatesOfType(printer.Report.Type, String.Empty, True)
        Dim diag = SaveReportAsTo(reports, a, newName)
        reports.DisposeItemsAndClearList()
        Select Case diag
            Case DialogResult.Yes
                'User has chosen to exit without saving
            Case DialogResult.No 'User has decided not to exit
                If a IsNot Nothing Then a.Cancel = True
            Case Else
                printer.Report.Thumbnail = printer.generateThumbnail(printer.Report(0), 48, 48)
                printer.Report.LargeThumbnail = printer.generateThumbnail(printer.Report(0), 256, 256)
                ' A report with no file name gets a new template file, and the returned name is
                ' stored so later saves overwrite that file.
                If String.IsNullOrWhiteSpace(printer.Report.FileName) Then
                    printer.Report.FileName = ReportBinarySaveFactory.SaveReportTemplateOfType(printer.Report, printer.Report.Type, False, "")
                Else
                    ReportBinarySaveFactory.SaveToFile(printer.Report, printer.Report.FileName)
                End If
                m_old_report = printer.Report
                m_report_changed = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns None to mean "go ahead and save", No when the user cancels outside closing, and the
    ''' user's Yes/No answer when closing.
    ''' </summary>
    Private Function SaveReportAsTo(ByVal reports As IEnumerable(Of Report), ByVal a As FormClosingEventArgs, Optional ByVal new_name As String = "") As DialogResult
        Dim called_from_closing As Boolean = a IsNot Nothing
        'Report may not have its Id set in which case we need to get one from the user
        If String.IsNullOrEmpty(new_name) AndAlso Not String.IsNullOrEmpty(printer.Report.ID) Then
            Return DialogResult.None
        Else
            Dim Id = If(String.IsNullOrEmpty(new_name), UI_Strings.str_Report, new_name)
            Dim reportId = Id
            ' Finds the first free numbered ID, starting at 1. If Report1 and Report2 exist, the
            ' suggestion is Report3, and even an unused base name gets the suffix 1.
            Dim custom_order = 0
            Do
                custom_order = custom_order + 1
                reportId = String.Format("{0}{1}", Id, custom_order.ToString)
            Loop While reports.Where(Function(x) x.ID = reportId).Count > 0
            Do
                ' Each pass creates a new dialog pre-filled with the generated ID, so after a
                ' duplicate warning the field shows that ID again.
                Using Dlg = New IdAndDescriptionDialog2(If(m_old_report.Template, UI_Strings.str_Name_Report_Template, UI_Strings.str_New_Report_Name))
                    Dlg.Id = reportId
                    Dlg.Description = printer.Report.Description
                    Dlg.ShowDialog(Me)
                    Select Case Dlg.DialogResult
                        Case DialogResult.OK
                            ' An ID that is already used shows a warning and opens the dialog
                            ' again, so the loop ends only when the user accepts a free ID or
                            ' cancels.
                            If reports.Where(Function(x) x.ID = Dlg.Id).Count > 0 Then
                                Dim template_text = If(m_old_report.Template, UI_Strings.str_report_template_with_that_name1, UI_Strings.str_report_with_that_name_already_exists)
                                MessageBox.Show(Me, template_text, UI_Strings.str_Duplicate_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Continue Do
                            Else
                                printer.Report.ID = Dlg.Id
                                ' A Nothing description is stored as an empty string.
                                printer.Report.Description = If(Dlg.Description Is Nothing, "", Dlg.Description)
                                Exit Do
                            End If
                        Case Else
                            ' Outside closing, cancel returns No. The callers then skip the save,
                            ' and with no closing args nothing else happens.
                            If Not called_from_closing Then
                                Return DialogResult.No
                            Else
                                ' While closing, the user decides: Yes closes without saving, and
                                ' No makes the caller set a.Cancel so the editor stays open.
                                Return MessageBox.Show(Me, UI_Strings.str_Do_you_wish_to_exit_the_report_editor, UI_Strings.str_Discard_Changes, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            End If
                    End Select

                End Using
            Loop While True
            Return DialogResult.None
        End If
    End Function

#Region "Misc. controls"
    ''' <summary>
    ''' Any change to page interleaving marks the report unsaved and enables Save, but only when a
    ''' printer and report exist.
    ''' </summary>
    Private Sub chb_print_interleave_pages_CheckChanged(sender As Object, e As EventArgs)
        If Not Me.printer Is Nothing AndAlso Not Me.printer.Report Is Nothing Then
            Me.printer.Report.InterleavePages = Me.chb_print_interleave_pages.Checked
            Me.m_report_changed = True
            Me.btn_save.Enabled = True
        End If
    End Sub

#End Region

End Class
