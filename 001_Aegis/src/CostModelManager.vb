Imports DevComponents.DotNetBar
Imports System.IO
Imports Newtonsoft.Json
Imports Aegis.ProjectFile
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CostModelManager
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try has no Catch, so an exception from disposing the container still reaches the caller
        ' after the base cleanup has run.
        Try
            ' The container is disposed only on an explicit Dispose call, not from the finalizer,
            ' where managed objects may already be gone. It is Nothing when the designer created
            ' no components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal sits in Finally so the form's own handles are still released even if
            ' disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_close_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_close_window As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_add_cost As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_remove_cost As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_project_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_add_detonators As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_add_explosive As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_add_primer As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_new_cost_model As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents btn_import_cost_model As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_import As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar4 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_scenario_costs As DevComponents.DotNetBar.ButtonItem

    'The Actual Path of This template as stored in the AegisAddIns Folder
    Dim TemplateFolderPath As String

    ''' <summary>
    ''' The cost model manager: the tree of the cost model files under the cost models folder and a
    ''' tab with the rules of each model opened. The currency symbol is remembered in the settings'
    ''' string map under the settings' currency key.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        _CurrencyString = GlobalSettings.CURRENCY_CHARACTER_PROPERTY_IDENTIFIER
        _currencyCharacterKey = GlobalSettings.CURRENCY_CHARACTER_PROPERTY_IDENTIFIER
        SetupTree()
        CreateFilesFromFolder(ProjectConstants.CostModelsPath, costModelsNode)
        costModelsNode.Expand()
        AddHandler Me.FormClosing, AddressOf CostModelManager_FormClosing
        AddHandler btn_add_detonators.Click, AddressOf CostMetricsAddDatabaseItem
        AddHandler btn_save.Click, AddressOf SaveSelectedCostModel
        AddHandler btn_save_as.Click, AddressOf cmi_save_as_Click
        costModel_PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Empty))
    End Sub

End Class
