Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Contains_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains_Duplicate_and_Empty_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains_Duplicate_Cost_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains_holes_that_were_not_drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains_Null_Cost_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains_un_matched_surveyed_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contents() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Continue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Continue_Anyway() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_Different_Types_of_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_Display_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_drill_rig() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_hole_collars() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_hole_collars1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_hole_toes_as() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_hole_Toes_as1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_color_of_the_pivot_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_style_of_the_main_ribbon() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_style_which_is_used_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_the_tint_applied_to_the_style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_various_display_options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_various_settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Control_where_units_are_placed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Controls_how_the_ribbon_is_rendered() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Controls_the_color_of_the_font_used_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Active_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Active_Ring1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_all_of_the_data_in_the_table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Chart() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Ctrl() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_File_Location() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Holes_To() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Path() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Ring_Planes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Selection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_the_contents_of_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_to_Clipboard_CSV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copy_to_Clipboard_Excel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_copy1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_copy2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Copyright() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CopySourceRings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cord_Sensitivity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Meter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_cannot_be_read() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_cost_model_cannot_contain_multiple() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_cost_model_cannot_contain_multiple1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_cost_model_contains_all_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_Currency() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_is_being_saved_outside_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_Manager() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_Manager_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Model1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Per_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Rule() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Tonne() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Unit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Unit1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_costmodel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Costs_and_Quantities_of_Consumable() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Costs_Associated_with_Blasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Costs_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CostUnit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_could_not_be_moved_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_drift_floor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_matching_point_File_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_matching_triangle_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_ring_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_scenario_for_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_find_the_database() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_Load_the_Following_Reports() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_save_the_project_and_there() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Could_not_setup_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_count_images_uploaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Country() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crack_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_an_isosurface_mesh_using() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_backup_of_the_settings_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Directory() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_isosurface_mesh_using() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_mesh_from_the_selected_block() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_New_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_New_Blast1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_New_Ring_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_New_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Plane() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Ring_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CreateAHorizontalPlaneToAddToTheProject() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CreateAVerticalPlaneToAddToTheProject() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Created_By() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Created_By1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Created_On() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Creating_Grid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Creating_stope_to_upload() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Creation_Date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Creator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Charge_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8940), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
