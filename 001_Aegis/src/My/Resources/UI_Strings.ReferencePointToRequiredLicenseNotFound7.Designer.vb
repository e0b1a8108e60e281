Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Reference_Point() As String
            Get
                Return ResourceManager.GetString("bwg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReferenceLineCenter() As String
            Get
                Return ResourceManager.GetString("bvy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReferenceLineInfoTable() As String
            Get
                Return ResourceManager.GetString("bwe", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflected() As String
            Get
                Return ResourceManager.GetString("bwo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflected_Attenuation_Curve() As String
            Get
                Return ResourceManager.GetString("bwi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Distance() As String
            Get
                Return ResourceManager.GetString("bvu", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Distance1() As String
            Get
                Return ResourceManager.GetString("bwn", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Point() As String
            Get
                Return ResourceManager.GetString("bxd", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Refresh() As String
            Get
                Return ResourceManager.GetString("bwb", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Refresh_Sites() As String
            Get
                Return ResourceManager.GetString("bwf", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Regional_Culture_Settings() As String
            Get
                Return ResourceManager.GetString("bwj", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RegisteredWithServer() As String
            Get
                Return ResourceManager.GetString("awy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RegistrationStatusUnregisteredMessage() As String
            Get
                Return ResourceManager.GetString("axe", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_regular_holes() As String
            Get
                Return ResourceManager.GetString("bwr", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative() As String
            Get
                Return ResourceManager.GetString("bxh", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Bulk_Strength() As String
            Get
                Return ResourceManager.GetString("bxl", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Elevation_Offset() As String
            Get
                Return ResourceManager.GetString("bxp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_hole_not_to_scale() As String
            Get
                Return ResourceManager.GetString("bxt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Horizontal_Collar_Offset() As String
            Get
                Return ResourceManager.GetString("bxx", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_not_to_scale() As String
            Get
                Return ResourceManager.GetString("bya", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Offset() As String
            Get
                Return ResourceManager.GetString("bye", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_position_used_to_Draw_Legend() As String
            Get
                Return ResourceManager.GetString("byi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Profit() As String
            Get
                Return ResourceManager.GetString("bym", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Proft() As String
            Get
                Return ResourceManager.GetString("byq", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Rotation() As String
            Get
                Return ResourceManager.GetString("byu", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Weight_Strength() As String
            Get
                Return ResourceManager.GetString("byy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_with_Hole_Offsets() As String
            Get
                Return ResourceManager.GetString("bza", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_with_True_Slot_Hole_Positions() As String
            Get
                Return ResourceManager.GetString("bze", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Release() As String
            Get
                Return ResourceManager.GetString("bzi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Release0Analyzer() As String
            Get
                Return ResourceManager.GetString("bzm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReleaseAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString("bzq", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReleaseTheCurrentAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString("bzu", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling() As String
            Get
                Return ResourceManager.GetString("bzy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling_Distance() As String
            Get
                Return ResourceManager.GetString("bzc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling_Table() As String
            Get
                Return ResourceManager.GetString("bzg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove() As String
            Get
                Return ResourceManager.GetString("bzk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Planes() As String
            Get
                Return ResourceManager.GetString("bzo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_planes_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Polylines() As String
            Get
                Return ResourceManager.GetString("bzw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_polylines_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Wireframes() As String
            Get
                Return ResourceManager.GetString("bzE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_wireframes_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Charges_and_Blasts() As String
            Get
                Return ResourceManager.GetString("bzM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Cost_Model() As String
            Get
                Return ResourceManager.GetString("bzQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Cost_Model1() As String
            Get
                Return ResourceManager.GetString("bzU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Files() As String
            Get
                Return ResourceManager.GetString("bzY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_from_group() As String
            Get
                Return ResourceManager.GetString("bAc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_from_Group1() As String
            Get
                Return ResourceManager.GetString("bAg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Item() As String
            Get
                Return ResourceManager.GetString("bAk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Item_from_List() As String
            Get
                Return ResourceManager.GetString("bAo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Items_from_List() As String
            Get
                Return ResourceManager.GetString("bAs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Selected_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString("bAw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Selected_Row() As String
            Get
                Return ResourceManager.GetString("bAA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Slot() As String
            Get
                Return ResourceManager.GetString("bAE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Slot_From_Active_Ring() As String
            Get
                Return ResourceManager.GetString("bAI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_additional_selected_bit() As String
            Get
                Return ResourceManager.GetString("bAM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_current_cost_model_that_is() As String
            Get
                Return ResourceManager.GetString("bAQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_files_from_the() As String
            Get
                Return ResourceManager.GetString("bAU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_hole_from_the_slot() As String
            Get
                Return ResourceManager.GetString("bAY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_items_from_this() As String
            Get
                Return ResourceManager.GetString("bBc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove1() As String
            Get
                Return ResourceManager.GetString("bBg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveAllPoints() As String
            Get
                Return ResourceManager.GetString("bBk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveAllPoints0AreYouSure() As String
            Get
                Return ResourceManager.GetString("bBo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveBlast() As String
            Get
                Return ResourceManager.GetString("bBs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_triangles() As String
            Get
                Return ResourceManager.GetString("bBw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_triangles_and_vertices() As String
            Get
                Return ResourceManager.GetString("bBA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_vertices() As String
            Get
                Return ResourceManager.GetString("bBE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename() As String
            Get
                Return ResourceManager.GetString("bBI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes() As String
            Get
                Return ResourceManager.GetString("bBM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_Holes_in() As String
            Get
                Return ResourceManager.GetString("bBQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_in_All_Rings() As String
            Get
                Return ResourceManager.GetString("bBU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_on() As String
            Get
                Return ResourceManager.GetString("bBY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_on1() As String
            Get
                Return ResourceManager.GetString("bCc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_of_the_holes_in_the_active() As String
            Get
                Return ResourceManager.GetString("bCg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_of_the_rings_in_the_active() As String
            Get
                Return ResourceManager.GetString("bCk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings() As String
            Get
                Return ResourceManager.GetString("bCo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings_in() As String
            Get
                Return ResourceManager.GetString("bCs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings_in1() As String
            Get
                Return ResourceManager.GetString("bCw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_Report_Template_Duplicate() As String
            Get
                Return ResourceManager.GetString("bCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_Ring_Set_Parameter() As String
            Get
                Return ResourceManager.GetString("bCE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Renew() As String
            Get
                Return ResourceManager.GetString("bCI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Renewable() As String
            Get
                Return ResourceManager.GetString("bCM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair() As String
            Get
                Return ResourceManager.GetString("bCQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_drift_wireframe_by_creating() As String
            Get
                Return ResourceManager.GetString("bCU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_mesh_by_creating_new_mesh() As String
            Get
                Return ResourceManager.GetString("bCY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_Wireframe() As String
            Get
                Return ResourceManager.GetString("bDc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repaired_normals() As String
            Get
                Return ResourceManager.GetString("bDg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repaired_normals_and_flipped_the() As String
            Get
                Return ResourceManager.GetString("bDk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_All_Explosive_Types() As String
            Get
                Return ResourceManager.GetString("bDo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_all_explosives() As String
            Get
                Return ResourceManager.GetString("bDs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_Cost_Model() As String
            Get
                Return ResourceManager.GetString("bDw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report() As String
            Get
                Return ResourceManager.GetString("bDA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Manager() As String
            Get
                Return ResourceManager.GetString("bDE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template() As String
            Get
                Return ResourceManager.GetString("bDI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Blast_Report() As String
            Get
                Return ResourceManager.GetString("bDM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Project() As String
            Get
                Return ResourceManager.GetString("bDQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Ring_Set() As String
            Get
                Return ResourceManager.GetString("bDU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Scenario() As String
            Get
                Return ResourceManager.GetString("bDY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_template_with_that_name() As String
            Get
                Return ResourceManager.GetString("bEc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_template_with_that_name1() As String
            Get
                Return ResourceManager.GetString("bEg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Templates() As String
            Get
                Return ResourceManager.GetString("bEk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_with_that_name_already_exists() As String
            Get
                Return ResourceManager.GetString("bEo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report1() As String
            Get
                Return ResourceManager.GetString("bEs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrime_Warning_With_Locked() As String
            Get
                Return ResourceManager.GetString("bEw", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrime_Warning_Without_locked() As String
            Get
                Return ResourceManager.GetString("bEA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrimed_Rings() As String
            Get
                Return ResourceManager.GetString("bEE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePriming_Completed() As String
            Get
                Return ResourceManager.GetString("bEI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Require_License_Server_Validation() As String
            Get
                Return ResourceManager.GetString("bEM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found() As String
            Get
                Return ResourceManager.GetString("bEQ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found1() As String
            Get
                Return ResourceManager.GetString("bEU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found2() As String
            Get
                Return ResourceManager.GetString("bEY", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found3() As String
            Get
                Return ResourceManager.GetString("bFc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found4() As String
            Get
                Return ResourceManager.GetString("bFg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found5() As String
            Get
                Return ResourceManager.GetString("bFk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found6() As String
            Get
                Return ResourceManager.GetString("bFo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found7() As String
            Get
                Return ResourceManager.GetString("bFs", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
