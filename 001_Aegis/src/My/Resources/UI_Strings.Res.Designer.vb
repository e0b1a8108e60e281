' Strings the program's forms, tables and debug tools read under plain keys (values in UI_Strings.resx).
Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property ExceptionRingEntityIsNotInitialized() As String
            Get
                Return ResourceManager.GetString("ExceptionRingEntityIsNotInitialized", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExpansionExpression() As String
            Get
                Return ResourceManager.GetString("ExpansionExpression", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IN_LENGTH() As String
            Get
                Return ResourceManager.GetString("IN_LENGTH", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Average_Catalogue_VOD_mps() As String
            Get
                Return ResourceManager.GetString("msg_Average_Catalogue_VOD_mps", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Charge_Volume_in_cubiesm() As String
            Get
                Return ResourceManager.GetString("msg_Charge_Volume_in_cubiesm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Column_Delta_sec() As String
            Get
                Return ResourceManager.GetString("msg_Column_Delta_sec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Enter_desired_millisecond_delay_for_selected_blasts() As String
            Get
                Return ResourceManager.GetString("msg_Enter_desired_millisecond_delay_for_selected_blasts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Per_Hole_Volume_cbm() As String
            Get
                Return ResourceManager.GetString("msg_Per_Hole_Volume_cbm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Please_enter_a_valid_number() As String
            Get
                Return ResourceManager.GetString("msg_Please_enter_a_valid_number", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Please_select_blasts_to_add_time_delta() As String
            Get
                Return ResourceManager.GetString("msg_Please_select_blasts_to_add_time_delta", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Top_of_Collar_Calculations() As String
            Get
                Return ResourceManager.GetString("msg_Top_of_Collar_Calculations", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_0_2_2_12() As String
            Get
                Return ResourceManager.GetString("str_0_2_2_12", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_45_75() As String
            Get
                Return ResourceManager.GetString("str_45_75", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_80_90() As String
            Get
                Return ResourceManager.GetString("str_80_90", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AllFilesWildcardFilter() As String
            Get
                Return ResourceManager.GetString("str_AllFilesWildcardFilter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angle_deg() As String
            Get
                Return ResourceManager.GetString("str_Angle_deg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BullText() As String
            Get
                Return ResourceManager.GetString("str_BullText", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_export_error_message() As String
            Get
                Return ResourceManager.GetString("str_Cannot_export_error_message", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comma() As String
            Get
                Return ResourceManager.GetString("str_Comma", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comma_Separated_Values() As String
            Get
                Return ResourceManager.GetString("str_Comma_Separated_Values", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Connections_Debug() As String
            Get
                Return ResourceManager.GetString("str_Connections_Debug", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cost_Total() As String
            Get
                Return ResourceManager.GetString("str_Cost_Total", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Debug_CONTINUETIMEOFDETONATION() As String
            Get
                Return ResourceManager.GetString("str_Debug_CONTINUETIMEOFDETONATION", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Debug_INITIATEADJACENT() As String
            Get
                Return ResourceManager.GetString("str_Debug_INITIATEADJACENT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeckLength() As String
            Get
                Return ResourceManager.GetString("str_DeckLength", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disc_License_Information() As String
            Get
                Return ResourceManager.GetString("str_Disc_License_Information", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_formatter_format1() As String
            Get
                Return ResourceManager.GetString("str_Error_formatter_format1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_no_cost_model_available() As String
            Get
                Return ResourceManager.GetString("str_Error_no_cost_model_available", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Hole_Collar() As String
            Get
                Return ResourceManager.GetString("str_Export_Ring_Hole_Collar", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Tunline_File_Title() As String
            Get
                Return ResourceManager.GetString("str_Export_Tunline_File_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Finished() As String
            Get
                Return ResourceManager.GetString("str_Finished", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_FormatDegs() As String
            Get
                Return ResourceManager.GetString("str_FormatDegs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_FormatX() As String
            Get
                Return ResourceManager.GetString("str_FormatX", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Formula_error() As String
            Get
                Return ResourceManager.GetString("str_Formula_error", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Geometry_Debug() As String
            Get
                Return ResourceManager.GetString("str_Geometry_Debug", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Holes() As String
            Get
                Return ResourceManager.GetString("str_Hide_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Drift_File() As String
            Get
                Return ResourceManager.GetString("str_Import_Drift_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_Detailing() As String
            Get
                Return ResourceManager.GetString("str_Isosurface_Detailing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_Rings() As String
            Get
                Return ResourceManager.GetString("str_Isosurface_Rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lower_Limit() As String
            Get
                Return ResourceManager.GetString("str_Lower_Limit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MORE_EXPORT() As String
            Get
                Return ResourceManager.GetString("str_MORE_EXPORT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Menu() As String
            Get
                Return ResourceManager.GetString("str_Menu", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MenuItem_StringFormat() As String
            Get
                Return ResourceManager.GetString("str_MenuItem_StringFormat", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_More() As String
            Get
                Return ResourceManager.GetString("str_More", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Hole_CSV_File_Filter() As String
            Get
                Return ResourceManager.GetString("str_Move_Hole_CSV_File_Filter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NR() As String
            Get
                Return ResourceManager.GetString("str_NR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Nothing_in_this_Blast() As String
            Get
                Return ResourceManager.GetString("str_Nothing_in_this_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Per_Diameter_Table_blank() As String
            Get
                Return ResourceManager.GetString("str_Per_Diameter_Table_blank", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RSD() As String
            Get
                Return ResourceManager.GetString("str_RSD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Recess_Text() As String
            Get
                Return ResourceManager.GetString("str_Recess_Text", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Entities() As String
            Get
                Return ResourceManager.GetString("str_Ring_Entities", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Hole_Collar_Export_Ring_Line() As String
            Get
                Return ResourceManager.GetString("str_Ring_Hole_Collar_Export_Ring_Line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Hole_Collar_Export_Template() As String
            Get
                Return ResourceManager.GetString("str_Ring_Hole_Collar_Export_Template", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sealer() As String
            Get
                Return ResourceManager.GetString("str_Sealer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Mesh_to_repair_normals() As String
            Get
                Return ResourceManager.GetString("str_Select_Mesh_to_repair_normals", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Mesh_to_weld() As String
            Get
                Return ResourceManager.GetString("str_Select_Mesh_to_weld", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_to_Database() As String
            Get
                Return ResourceManager.GetString("str_Send_to_Database", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SeqMinMax() As String
            Get
                Return ResourceManager.GetString("str_SeqMinMax", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Loading_parameters() As String
            Get
                Return ResourceManager.GetString("str_Set_Loading_parameters", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Slot_() As String
            Get
                Return ResourceManager.GetString("str_Slot_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Structure_Changed() As String
            Get
                Return ResourceManager.GetString("str_Structure_Changed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_geometry_is_such_that_it_produces_a_VOD_greater_than_the_oreVOD_This_is_not_handled_by_the_Liu_method() As String
            Get
                Return ResourceManager.GetString("str_The_geometry_is_such_that_it_produces_a_VOD_greater_than_the_oreVOD_This_is_not_handled_by_the_Liu_method", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_is_a_fail_over_trial_Also_see_0() As String
            Get
                Return ResourceManager.GetString("str_This_is_a_fail_over_trial_Also_see_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Triggers_BoosterCharged() As String
            Get
                Return ResourceManager.GetString("str_Triggers_BoosterCharged", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Triggers_BoosterCreated() As String
            Get
                Return ResourceManager.GetString("str_Triggers_BoosterCreated", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Triggers_LimitingDist() As String
            Get
                Return ResourceManager.GetString("str_Triggers_LimitingDist", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upper_Limit() As String
            Get
                Return ResourceManager.GetString("str_Upper_Limit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_costnamewithmeasurement() As String
            Get
                Return ResourceManager.GetString("str_costnamewithmeasurement", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_debug_scripter_verifier_dialog_questions() As String
            Get
                Return ResourceManager.GetString("str_debug_scripter_verifier_dialog_questions", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_debug_scripter_verifier_title() As String
            Get
                Return ResourceManager.GetString("str_debug_scripter_verifier_title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_explosivename_only() As String
            Get
                Return ResourceManager.GetString("str_explosivename_only", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_leg_length_count() As String
            Get
                Return ResourceManager.GetString("str_leg_length_count", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_open_ssl_opened_textfile() As String
            Get
                Return ResourceManager.GetString("str_open_ssl_opened_textfile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property subheaders_column_Cumulative_Volume_Column_Column() As String
            Get
                Return ResourceManager.GetString("subheaders_column_Cumulative_Volume_Column_Column", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property subvalues_ID_Column_Volume_Column_Column_Column() As String
            Get
                Return ResourceManager.GetString("subvalues_ID_Column_Volume_Column_Column_Column", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_click_here_to_define_formula() As String
            Get
                Return ResourceManager.GetString("str_click_here_to_define_formula", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MeanMinusTwoStandardDeviations() As String
            Get
                Return ResourceManager.GetString("MeanMinusTwoStandardDeviations", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MeanMinusOneStandardDeviation() As String
            Get
                Return ResourceManager.GetString("MeanMinusOneStandardDeviation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MeanPlusOneStandardDeviation() As String
            Get
                Return ResourceManager.GetString("MeanPlusOneStandardDeviation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MeanPlusTwoStandardDeviations() As String
            Get
                Return ResourceManager.GetString("MeanPlusTwoStandardDeviations", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STR_BurdenSpacing() As String
            Get
                Return ResourceManager.GetString("STR_BurdenSpacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property space() As String
            Get
                Return ResourceManager.GetString("space", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property separator_between_name_in_dropdown() As String
            Get
                Return ResourceManager.GetString("separator_between_name_in_dropdown", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Group1() As String
            Get
                Return ResourceManager.GetString("str_Group1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selection() As String
            Get
                Return ResourceManager.GetString("str_Selection", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BlankCell() As String
            Get
                Return ResourceManager.GetString("str_BlankCell", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RingEntity_DrawOutline_Outline() As String
            Get
                Return ResourceManager.GetString("RingEntity_DrawOutline_Outline", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExpStatusSuffix() As String
            Get
                Return ResourceManager.GetString("ExpStatusSuffix", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CombinedExplosiveComboCellEditor_ItemName() As String
            Get
                Return ResourceManager.GetString("CombinedExplosiveComboCellEditor_ItemName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CombinedDetonatorComboCellEditor_ItemName() As String
            Get
                Return ResourceManager.GetString("CombinedDetonatorComboCellEditor_ItemName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExpStatusNotUsed() As String
            Get
                Return ResourceManager.GetString("ExpStatusNotUsed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_unexpected_fss_error() As String
            Get
                Return ResourceManager.GetString("msg_unexpected_fss_error", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
