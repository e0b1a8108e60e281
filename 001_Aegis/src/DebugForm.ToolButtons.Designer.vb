Partial Class DebugForm
    Inherits Aegis.ChildFormSuperClass

    Friend WithEvents ExportIREDES_DRPQual As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_export_survey_random As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_export_survey_csv_random As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_mesh_display_settings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX9 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_dist_polylines As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_costing As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_costmanager As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonX10 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BMEButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CopyHoles2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_test_forms As DevComponents.DotNetBar.ButtonX
    Friend WithEvents UnitConversionTestButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SplitMeshSubButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GetClosersButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_drifting As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_drift_shape_editor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_testing_drift_objects As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_drift_pattern_editor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_export_all_reports As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SplitMeshNotBMESubButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents TestLicensingButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_calculate As DevComponents.DotNetBar.ButtonX
End Class
