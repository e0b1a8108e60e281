' Part of the Main ribbon form that keeps ribbon controls in step with AnalyzerOptions and
' declares a five-value display configuration enum. The handler's signature fits PropertyChanged
' notifications: it switches on the changed property's name and copies the matching
' AnalyzerOptions value into one control's Visible, Enabled, Text or Image. Image changes also
' rebuild that button's super tooltip, and a change to the view-field text also resizes its ribbon
' chunk. Because every value is read from AnalyzerOptions when the event is handled,
' AnalyzerOptions must already hold the new value when the notification is raised. Property names
' without a case are logged and otherwise ignored.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports Aegis.AnalysisDescription
Imports Aegis.Base.Repositories
Imports Aegis.ColorScheme
Imports Aegis.Enumerations
Imports Aegis.Frequency
Imports Aegis.HelpMethods
Imports Aegis.HtmlEditors
Imports Aegis.InlineMath
Imports Aegis.Isosurface
Imports Aegis.LandType
Imports Aegis.Navigation
Imports Aegis.PlottingModel
Imports Aegis.ProjectTools.ApplicationProperties.HelpMethods
Imports Aegis.ProjectTools.Visualization
Imports Aegis.Properties
Imports Aegis.ReportGeneration
Imports Aegis.ScenarioAnalysis
Imports Aegis.TaggingTools
Imports Aegis.TimeDomain
Imports Aegis.TimeSeries
Imports Aegis.UserSettings
Imports Aegis.VarDetection
Imports Aegis.Visualization
Imports CircularProgressBar
Imports DevComponents.Editors.DateTimeAdv
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.Instrumentation
Imports calmeZo.Aegis.Base.Repositories
Imports calmeZo.Aegis.Base.Services
Imports calmeZo.Aegis.Base.Settings
Imports calmeZo.Aegis.Base.Util
Imports calmeZo.GlobalResources
Imports Microsoft.VisualBasic.CallType
Imports Lansaren.Api
Imports NCalc
Imports Serilog
Imports System.IO.Compression
Imports System.ServiceModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports UU_CAD
Imports UU_IO

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, INotifyPropertyChanged

#Region "Private Methods"
    ''' <summary>
    ''' Five view layouts; with no explicit values, View1 through View5 get the integers 0 to 4.
    ''' </summary>
    Public Enum DisplayConfigurations
        View1
        View2
        View3
        View4
        View5
    End Enum

#End Region

#Region "Events"
    ''' <summary>
    ''' Event when a property has changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub handleXyzChangedEvent(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Serilog structured template, so the property name is logged as a named field rather than
        ' being concatenated into the text.
        Logger.Debug("XyzChanged: {propName}", e.PropertyName)
        ' Cases are exact string matches, and with the default binary comparison they are
        ' case-sensitive, so "isReturnEnabled" would not match "IsReturnEnabled".
        Select Case e.PropertyName
            Case "ShowLicenseRibbonBar"
                ' Visibility comes from the option's current value, not from anything carried in
                ' the event arguments.
                ribbon_licensing.Visible = AnalyzerOptions.ShowLicenseRibbonBar

            Case "IsClientServerLicenseRibbonChunkVisible"
                rb_aegis_licensing.Visible = AnalyzerOptions.IsClientServerLicenseRibbonChunkVisible

            Case "isReturnEnabled"
                ' Return and borrow exclude each other, and both are disabled off the licensing
                ' tab: with a license on the licensing tab, return is True, borrow False and
                ' unlock True; with IsLicensingTabCategory False, all three are False.
                btn_return_analyzer.Enabled = myu.HasAnalyzerLicense AndAlso IsLicensingTabCategory
                btn_borrow_analyzer.Enabled = Not btn_return_analyzer.Enabled AndAlso IsLicensingTabCategory
                btn_unlock_all.Enabled = IsLicensingTabCategory

            Case "isBorrowEnabled"
                ' Worked from the borrow side, this produces the same three states as the return
                ' case for the same inputs: no license on the licensing tab gives borrow True and
                ' return False.
                btn_borrow_analyzer.Enabled = Not myu.HasAnalyzerLicense AndAlso IsLicensingTabCategory
                btn_return_analyzer.Enabled = Not btn_borrow_analyzer.Enabled AndAlso IsLicensingTabCategory
                btn_unlock_all.Enabled = IsLicensingTabCategory

            Case "isLicenseVisible"
                ' These cases copy one Boolean option directly onto one control, so each flag
                ' affects only its own button.
                rb_analyzer_license.Visible = AnalyzerOptions.isLicenseVisible
            Case "isBreakEnabled"
                btn_break_workbook.Enabled = AnalyzerOptions.isBreakEnabled
            Case "isViewFieldEnabled"
                btn_view_field.Enabled = AnalyzerOptions.isViewFieldEnabled

            Case "isApplyCostsEnabled"
                btn_apply_cost_model.Enabled = AnalyzerOptions.isApplyCostsEnabled

            Case "isCostModelManagerEnabled"
                btn_cost_model_manager.Enabled = AnalyzerOptions.isCostModelManagerEnabled

            Case "isRemoveCostsEnabled"
                btn_remove_cost_model.Enabled = AnalyzerOptions.isRemoveCostsEnabled

            Case "isScenarioCostsEnabled"
                btn_scenario_costs.Enabled = AnalyzerOptions.isScenarioCostsEnabled

            Case "isGenerateFieldEnabled"
                btn_create_field.Enabled = AnalyzerOptions.isGenerateFieldEnabled

            Case "isDeleteFieldEnabled"
                btn_delete_field.Enabled = AnalyzerOptions.isDeleteFieldEnabled

            Case "isMeshFieldEnabled"
                btn_mesh_field.Enabled = AnalyzerOptions.isMeshFieldEnabled

            Case "isAdvancedIsosurfaceEnabled"
                btn_analyzer_advanced_isosurface.Enabled = AnalyzerOptions.isAdvancedIsosurfaceEnabled

            ' A text change does not touch the tooltip; the tooltip is only rebuilt when the image
            ' property is raised.
            Case "LicenseButtonText"
                btn_analyzer_license.Text = AnalyzerOptions.LicenseButtonText
            Case "LicenseButtonImage"
                btn_analyzer_license.Image = AnalyzerOptions.LicenseButtonImage
                ' The title goes through setuptypestr together with the negated licensing-tab flag
                ' and the button itself, and the tooltip is built with the image just assigned, so
                ' the tooltip icon matches the button.
                SuperTooltip1.SetSuperTooltip(btn_analyzer_license, NotesToolTipCreator(setuptypestr(AnalyzerOptions.LicenseButtonTooltipTitle, Not IsLicensingTabCategory, btn_analyzer_license), AnalyzerOptions.LicenseButtonTooltipText, AnalyzerOptions.LicenseButtonImage, False, Nothing))

            Case "CostModelManagerImage"
                btn_cost_model_manager.Image = AnalyzerOptions.CostModelManagerImage
                ' Same pattern as the license button: assign the image, then rebuild the tooltip
                ' from this option's title, text and image.
                SuperTooltip1.SetSuperTooltip(btn_cost_model_manager, NotesToolTipCreator(setuptypestr(AnalyzerOptions.CostModelManagerTooltipTitle, Not IsLicensingTabCategory, btn_cost_model_manager), AnalyzerOptions.CostModelManagerTooltipText, AnalyzerOptions.CostModelManagerImage, False, Nothing))
            Case "ApplyCostsImage"
                btn_apply_cost_model.Image = AnalyzerOptions.ApplyCostsImage
                ' Rebuilding the tooltip here is what makes the tooltip title and text changes
                ' visible. Raising only the title or text property reaches no case.
                SuperTooltip1.SetSuperTooltip(btn_apply_cost_model, NotesToolTipCreator(setuptypestr(AnalyzerOptions.ApplyCostsTooltipTitle, Not IsLicensingTabCategory, btn_apply_cost_model), AnalyzerOptions.ApplyCostsTooltipText, AnalyzerOptions.ApplyCostsImage, False, Nothing))
            Case "ScenarioCostsImage"
                btn_scenario_costs.Image = AnalyzerOptions.ScenarioCostsImage
                ' Scenario costs follows the same image-then-tooltip order. Reversing the order
                ' would not matter, because both statements read the image from AnalyzerOptions.
                SuperTooltip1.SetSuperTooltip(btn_scenario_costs, NotesToolTipCreator(setuptypestr(AnalyzerOptions.ScenarioCostsTooltipTitle, Not IsLicensingTabCategory, btn_scenario_costs), AnalyzerOptions.ScenarioCostsTooltipText, AnalyzerOptions.ScenarioCostsImage, False, Nothing))

            Case "AdvancedIsosurfaceButtonImage"
                btn_analyzer_advanced_isosurface.Image = AnalyzerOptions.AdvancedIsosurfaceButtonImage
                ' This case assigns the button image and refreshes the tooltip.
                SuperTooltip1.SetSuperTooltip(btn_analyzer_advanced_isosurface, NotesToolTipCreator(setuptypestr(AnalyzerOptions.AdvancedIsosurfaceButtonTooltipTitle, Not IsLicensingTabCategory, btn_analyzer_advanced_isosurface), AnalyzerOptions.AdvancedIsosurfaceButtonTooltipText, AnalyzerOptions.AdvancedIsosurfaceButtonImage, False, Nothing))

            Case "BreakButtonImage"
                btn_break_workbook.Image = AnalyzerOptions.BreakButtonImage
                ' The tooltip for the break-workbook button is rebuilt here, whereas
                ' isBreakEnabled above changes only Enabled.
                SuperTooltip1.SetSuperTooltip(btn_break_workbook, NotesToolTipCreator(setuptypestr(AnalyzerOptions.BreakButtonTooltipTitle, Not IsLicensingTabCategory, btn_break_workbook), AnalyzerOptions.BreakButtonTooltipText, AnalyzerOptions.BreakButtonImage, False, Nothing))

            Case "GenerateFieldButtonImage"
                btn_create_field.Image = AnalyzerOptions.GenerateFieldButtonImage
                ' Generate-field image case. Its enabled state is handled separately by
                ' isGenerateFieldEnabled.
                SuperTooltip1.SetSuperTooltip(btn_create_field, NotesToolTipCreator(setuptypestr(AnalyzerOptions.GenerateFieldButtonTooltipTitle, Not IsLicensingTabCategory, btn_create_field), AnalyzerOptions.GenerateFieldButtonTooltipText, AnalyzerOptions.GenerateFieldButtonImage, False, Nothing))

            Case "MeshFieldButtonImage"
                btn_mesh_field.Image = AnalyzerOptions.MeshFieldButtonImage
                ' Mesh-field image and tooltip. This is the same structure as the other image
                ' cases.
                SuperTooltip1.SetSuperTooltip(btn_mesh_field, NotesToolTipCreator(setuptypestr(AnalyzerOptions.MeshFieldButtonTooltipTitle, Not IsLicensingTabCategory, btn_mesh_field), AnalyzerOptions.MeshFieldButtonTooltipText, AnalyzerOptions.MeshFieldButtonImage, False, Nothing))

            Case "ViewFieldButtonText"
                btn_view_field.Text = AnalyzerOptions.ViewFieldButtonText
                ' The width change is relative, not absolute. From a width of 100, text containing
                ' the display string gives 105, and later text without it returns the width to
                ' 100. Each event moves the width by 5, so two events of the same kind in a row
                ' move it by 10.
                If AnalyzerOptions.ViewFieldButtonText.Contains(My.Resources.UI_Strings.str_Display_Fields) Then
                    fieldRibbonChunk.Width += 5
                Else
                    fieldRibbonChunk.Width -= 5
                End If

            Case "ViewFieldButtonImage"
                btn_view_field.Image = AnalyzerOptions.ViewFieldButtonImage
                ' The last image case. It refreshes the view-field tooltip independently of the
                ' text case above, which only changes the label and the chunk width.
                SuperTooltip1.SetSuperTooltip(btn_view_field, NotesToolTipCreator(setuptypestr(AnalyzerOptions.ViewFieldButtonTooltipTitle, Not IsLicensingTabCategory, btn_view_field), AnalyzerOptions.ViewFieldButtonTooltipText, AnalyzerOptions.ViewFieldButtonImage, False, Nothing))

        End Select
    End Sub

#End Region

End Class
