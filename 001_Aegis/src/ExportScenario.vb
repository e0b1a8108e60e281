' Lets the user export one scenario as a standalone project file. When the window loads it opens a
' save dialog, and the chosen path is kept in m_recentExportFolderPath and shown in the text box.
' OK builds a temporary Project from that scenario plus the active project's meshes, paths and
' block-model data, saves it to the path, then closes the window. Cancel only closes.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.TabStrip
Imports DevComponents.DotNetBar.Controls
Imports Aegis.LicensingHelper
Imports Aegis.UI
Imports System.Drawing.Drawing2D
Imports calmeZo.Modules.IFC
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml.Serialization
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Aegis.enumSlotReserveCategory
Imports Aegis.clsResultTable
Imports Aegis.clsResultFieldDescription
Imports Aegis.clsLegend
Imports Aegis.enumSlotDivision
Imports Aegis.enumSlotTermination
Imports Aegis.enumSlopedAreaHeightDefinition
Imports Aegis.enumUnitDonorNoUnitBehavior
Imports Aegis.enumCenterLineTermination
Imports Aegis.IO.LegacyIO
Imports Aegis.IO.LegacyIO.clsBlockModelFilter
Imports StromaDBUtil
Imports Stroma.Model
Imports Stroma.Model.Services
Imports Stroma.Presentation.Services
Imports calmeZo.Aegis.Base
Imports calmeZo.Modules.DB
Imports calmeZo.Modules.Global
Imports calmeZo.Modules.Base
Imports calmeZo.Modules.UndoRedo


Public Class ExportScenario

    ''' <summary>
    ''' The scenario handed in by the caller. It is not read until OK is clicked.
    ''' </summary>
    Private m_scenario As Scenario

    ''' <summary>Exports the scenario as a project file; the save dialog opens with the window.</summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_scenario = scenario
        AddHandler Me.Load, AddressOf ExportScenario_Load
    End Sub
    ''' <summary>
    ''' Despite its name, this holds the full file path returned by the save dialog, not a folder.
    ''' </summary>
    Private m_recentExportFolderPath As String
    Private Const src_RecentExportFolder As String = "ExportMeshForm - Default Export Path"


#Region "Private Methods"

    ''' <summary>
    ''' Opens the save dialog as soon as the window loads, through the same routine the Browse
    ''' button uses.
    ''' </summary>
    Private Sub ExportScenario_Load(ByVal sender As Object, ByVal e As EventArgs)
        BrowseButton_Click()
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ExportProjectToFilePath(m_scenario)
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

#End Region

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        BrowseButton_Click()
    End Sub
    ''' <summary>
    ''' An empty or Nothing result returns early and leaves the text box and tooltip as they were.
    ''' The field itself still takes that empty value, and the export checks it before writing.
    ''' </summary>
    Private Sub BrowseButton_Click()
        m_recentExportFolderPath = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Nothing, My.Resources.UI_Strings.str_Export_Scenario, String.Format(My.Resources.UI_Strings.str_calmeZo_Aegis_Project, ProjectConstants.ProjectFileExtension))
        If (String.IsNullOrEmpty(m_recentExportFolderPath)) Then
            Return
        End If
        FilePathTextbox.Text = m_recentExportFolderPath
        ' Puts the whole chosen path in the tooltip body for the text box.
        SuperTooltip1.SetSuperTooltip(FilePathTextbox, New DevComponents.DotNetBar.SuperTooltipInfo(String.Empty, String.Empty, m_recentExportFolderPath, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default, False, False, Nothing))

    End Sub

    Private Sub ExportScenario_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPORT_WIREFRAMES_WINDOW)
    End Sub


    ''' <summary>
    ''' Does nothing unless a path was chosen. Otherwise it fills a Project that exists only for
    ''' this save, and the Using block disposes it after saveAs.
    ''' </summary>
    Private Sub ExportProjectToFilePath(scenarioToExport As Scenario)
        'Save As
        If (String.IsNullOrEmpty(m_recentExportFolderPath)) Then
            Return
        End If
        Me.Cursor = Cursors.WaitCursor


        Using importedProjected As New Project

            importedProjected.GlobalSettings = _global

            'Copy from default scenario to new global scenario
            With importedProjected.Scenarios
                ' Clear comes first so the saved file holds only the exported scenario, which then
                ' becomes the active one.
                .Clear()
                .Add(scenarioToExport)
            End With
            importedProjected.ActiveScenario = scenarioToExport

            With importedProjected
                ' Geometry and the block model come from the project that is open now, not from
                ' the scenario.
                .CADMeshes.AddRange(_global.ActiveProject.CADMeshes)
                .CADPaths.AddRange(_global.ActiveProject.CADPaths)
                .BlockModel = _global.ActiveProject.BlockModel
            End With

            'Copy project settings
            With importedProjected
                .BlockModelDisplayParameters = _global.ActiveProject.BlockModelDisplayParameters
                .BlockModelEntity = _global.ActiveProject.BlockModelEntity
            End With

            ' Writes the file in the newest project format.
            importedProjected.saveAs(m_recentExportFolderPath, Global.calmeZo.Aegis.Base.Version.MostRecent)

        End Using

        Me.Cursor = Cursors.Default
    End Sub

End Class
