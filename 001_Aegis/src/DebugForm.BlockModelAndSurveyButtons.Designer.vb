Partial Class DebugForm
    Inherits ChildFormSuperClass

    Friend WithEvents RandomizeColorsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SelectedMeshProperties As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BtnExportBlockModel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents ButtonX8 As DevComponents.DotNetBar.ButtonX
    Private WithEvents LaunchBuildLines As DevComponents.DotNetBar.ButtonX
    Private WithEvents ExtractSlotPattButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ExportScenarioButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ImportScenarioButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents RingAdjacencyMatrix As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonExEx As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NumericDelimitedTextBox1 As CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox
    Friend WithEvents GroupPanel7 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents NumericDelimitedTextBox_Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents CopyRingsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ImportRingsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_new_project_form As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Private WithEvents ExportToDmFormatButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_survey_xml_exact As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_export_survey_csv_exact As DevComponents.DotNetBar.ButtonItem
End Class
