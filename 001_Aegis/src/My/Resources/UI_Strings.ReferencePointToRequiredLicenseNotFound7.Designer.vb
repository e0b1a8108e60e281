Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Reference_Point() As String
            Get
                Return ResourceManager.GetString("bwg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReferenceLineCenter() As String
            Get
                Return ResourceManager.GetString("bvy", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReferenceLineInfoTable() As String
            Get
                Return ResourceManager.GetString("bwe", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflected() As String
            Get
                Return ResourceManager.GetString("bwo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflected_Attenuation_Curve() As String
            Get
                Return ResourceManager.GetString("bwi", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Distance() As String
            Get
                Return ResourceManager.GetString("bvu", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Distance1() As String
            Get
                Return ResourceManager.GetString("bwn", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reflection_Point() As String
            Get
                Return ResourceManager.GetString("bxd", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Refresh() As String
            Get
                Return ResourceManager.GetString("bwb", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Refresh_Sites() As String
            Get
                Return ResourceManager.GetString("bwf", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Regional_Culture_Settings() As String
            Get
                Return ResourceManager.GetString("bwj", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RegisteredWithServer() As String
            Get
                Return ResourceManager.GetString("awy", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RegistrationStatusUnregisteredMessage() As String
            Get
                Return ResourceManager.GetString("axe", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_regular_holes() As String
            Get
                Return ResourceManager.GetString("bwr", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative() As String
            Get
                Return ResourceManager.GetString("bxh", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Bulk_Strength() As String
            Get
                Return ResourceManager.GetString("bxl", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Elevation_Offset() As String
            Get
                Return ResourceManager.GetString("bxp", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_hole_not_to_scale() As String
            Get
                Return ResourceManager.GetString("bxt", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Horizontal_Collar_Offset() As String
            Get
                Return ResourceManager.GetString("bxx", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_not_to_scale() As String
            Get
                Return ResourceManager.GetString("bya", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Offset() As String
            Get
                Return ResourceManager.GetString("bye", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_position_used_to_Draw_Legend() As String
            Get
                Return ResourceManager.GetString("byi", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Profit() As String
            Get
                Return ResourceManager.GetString("bym", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Proft() As String
            Get
                Return ResourceManager.GetString("byq", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Rotation() As String
            Get
                Return ResourceManager.GetString("byu", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_Weight_Strength() As String
            Get
                Return ResourceManager.GetString("byy", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_with_Hole_Offsets() As String
            Get
                Return ResourceManager.GetString("bza", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Relative_with_True_Slot_Hole_Positions() As String
            Get
                Return ResourceManager.GetString("bze", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Release() As String
            Get
                Return ResourceManager.GetString("bzi", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Release0Analyzer() As String
            Get
                Return ResourceManager.GetString("bzm", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReleaseAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString("bzq", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReleaseTheCurrentAnalyzerLicense() As String
            Get
                Return ResourceManager.GetString("bzu", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling() As String
            Get
                Return ResourceManager.GetString("bzy", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling_Distance() As String
            Get
                Return ResourceManager.GetString("bzc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remote_Drilling_Table() As String
            Get
                Return ResourceManager.GetString("bzg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove() As String
            Get
                Return ResourceManager.GetString("bzk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Planes() As String
            Get
                Return ResourceManager.GetString("bzo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_planes_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Polylines() As String
            Get
                Return ResourceManager.GetString("bzw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_polylines_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_All_Wireframes() As String
            Get
                Return ResourceManager.GetString("bzE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_all_wireframes_Are_you_sure() As String
            Get
                Return ResourceManager.GetString("bzI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Charges_and_Blasts() As String
            Get
                Return ResourceManager.GetString("bzM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Cost_Model() As String
            Get
                Return ResourceManager.GetString("bzQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Cost_Model1() As String
            Get
                Return ResourceManager.GetString("bzU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Files() As String
            Get
                Return ResourceManager.GetString("bzY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_from_group() As String
            Get
                Return ResourceManager.GetString("bAc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_from_Group1() As String
            Get
                Return ResourceManager.GetString("bAg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Item() As String
            Get
                Return ResourceManager.GetString("bAk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Item_from_List() As String
            Get
                Return ResourceManager.GetString("bAo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Items_from_List() As String
            Get
                Return ResourceManager.GetString("bAs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Selected_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString("bAw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Selected_Row() As String
            Get
                Return ResourceManager.GetString("bAA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Slot() As String
            Get
                Return ResourceManager.GetString("bAE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_Slot_From_Active_Ring() As String
            Get
                Return ResourceManager.GetString("bAI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_additional_selected_bit() As String
            Get
                Return ResourceManager.GetString("bAM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_current_cost_model_that_is() As String
            Get
                Return ResourceManager.GetString("bAQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_files_from_the() As String
            Get
                Return ResourceManager.GetString("bAU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_hole_from_the_slot() As String
            Get
                Return ResourceManager.GetString("bAY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove_the_selected_items_from_this() As String
            Get
                Return ResourceManager.GetString("bBc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Remove1() As String
            Get
                Return ResourceManager.GetString("bBg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveAllPoints() As String
            Get
                Return ResourceManager.GetString("bBk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveAllPoints0AreYouSure() As String
            Get
                Return ResourceManager.GetString("bBo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RemoveBlast() As String
            Get
                Return ResourceManager.GetString("bBs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_triangles() As String
            Get
                Return ResourceManager.GetString("bBw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_triangles_and_vertices() As String
            Get
                Return ResourceManager.GetString("bBA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Removed_vertices() As String
            Get
                Return ResourceManager.GetString("bBE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename() As String
            Get
                Return ResourceManager.GetString("bBI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes() As String
            Get
                Return ResourceManager.GetString("bBM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_Holes_in() As String
            Get
                Return ResourceManager.GetString("bBQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_in_All_Rings() As String
            Get
                Return ResourceManager.GetString("bBU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_on() As String
            Get
                Return ResourceManager.GetString("bBY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Holes_on1() As String
            Get
                Return ResourceManager.GetString("bCc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_of_the_holes_in_the_active() As String
            Get
                Return ResourceManager.GetString("bCg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_all_of_the_rings_in_the_active() As String
            Get
                Return ResourceManager.GetString("bCk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings() As String
            Get
                Return ResourceManager.GetString("bCo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings_in() As String
            Get
                Return ResourceManager.GetString("bCs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_All_Rings_in1() As String
            Get
                Return ResourceManager.GetString("bCw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_Report_Template_Duplicate() As String
            Get
                Return ResourceManager.GetString("bCA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rename_Ring_Set_Parameter() As String
            Get
                Return ResourceManager.GetString("bCE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Renew() As String
            Get
                Return ResourceManager.GetString("bCI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Renewable() As String
            Get
                Return ResourceManager.GetString("bCM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair() As String
            Get
                Return ResourceManager.GetString("bCQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_drift_wireframe_by_creating() As String
            Get
                Return ResourceManager.GetString("bCU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_mesh_by_creating_new_mesh() As String
            Get
                Return ResourceManager.GetString("bCY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repair_Wireframe() As String
            Get
                Return ResourceManager.GetString("bDc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repaired_normals() As String
            Get
                Return ResourceManager.GetString("bDg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Repaired_normals_and_flipped_the() As String
            Get
                Return ResourceManager.GetString("bDk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_All_Explosive_Types() As String
            Get
                Return ResourceManager.GetString("bDo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_all_explosives() As String
            Get
                Return ResourceManager.GetString("bDs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Replace_Cost_Model() As String
            Get
                Return ResourceManager.GetString("bDw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report() As String
            Get
                Return ResourceManager.GetString("bDA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Manager() As String
            Get
                Return ResourceManager.GetString("bDE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template() As String
            Get
                Return ResourceManager.GetString("bDI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Blast_Report() As String
            Get
                Return ResourceManager.GetString("bDM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Project() As String
            Get
                Return ResourceManager.GetString("bDQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Ring_Set() As String
            Get
                Return ResourceManager.GetString("bDU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Template_Editor_Scenario() As String
            Get
                Return ResourceManager.GetString("bDY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_template_with_that_name() As String
            Get
                Return ResourceManager.GetString("bEc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_template_with_that_name1() As String
            Get
                Return ResourceManager.GetString("bEg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_Templates() As String
            Get
                Return ResourceManager.GetString("bEk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_report_with_that_name_already_exists() As String
            Get
                Return ResourceManager.GetString("bEo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report1() As String
            Get
                Return ResourceManager.GetString("bEs", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrime_Warning_With_Locked() As String
            Get
                Return ResourceManager.GetString("bEw", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrime_Warning_Without_locked() As String
            Get
                Return ResourceManager.GetString("bEA", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePrimed_Rings() As String
            Get
                Return ResourceManager.GetString("bEE", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RePriming_Completed() As String
            Get
                Return ResourceManager.GetString("bEI", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Require_License_Server_Validation() As String
            Get
                Return ResourceManager.GetString("bEM", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found() As String
            Get
                Return ResourceManager.GetString("bEQ", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found1() As String
            Get
                Return ResourceManager.GetString("bEU", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found2() As String
            Get
                Return ResourceManager.GetString("bEY", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found3() As String
            Get
                Return ResourceManager.GetString("bFc", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found4() As String
            Get
                Return ResourceManager.GetString("bFg", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found5() As String
            Get
                Return ResourceManager.GetString("bFk", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found6() As String
            Get
                Return ResourceManager.GetString("bFo", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Required_license_could_not_be_found7() As String
            Get
                Return ResourceManager.GetString("bFs", bzz)
            End Get
        End Property
    End Class
End Namespace
