Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Authenticating() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_ChargeInBlastNeedsAtLeaveOnePrimingPoint() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Could_Not_Save_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_could_not_score_muckpile() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_during_sorting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_exporting_backsight_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Importing_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Improper_File_Format_File_Could() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Improper_File_Format_File_Too() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_initializing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Loading_Most_Recent_Used() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Loading_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_No_area_to_isosurface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_No_rings_generated_Errors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_occurred_while_trying_to_save() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Opening_Integer_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_opening_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Opening_Settings_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Please_choose_another_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_Ring_Generation_Failure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_saving_report_settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_sorting_table_items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_The_selected_drill_doesn_have() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_updating_recent_calculators() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_uploading_ring_image_for_ring_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_uploading_stope() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_report_item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_report_item1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_Ring_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error_while_loading_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Error1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ErrorCouldnTResolve0PleaseCheckYourNetworkConfigurationAndTryAgain1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Errors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Errors_found_in_variables_control() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Errors_found_in_variables_control_title() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Estimated_Break_Characteristics() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Estimated_Crush_Zone() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Evaluating_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Evaluating_Void_Space() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Evaluation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Evaluation_Table_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exact_file_path_from_which_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Encountered() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Message() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Occurred_While_Processing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Source() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exception_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exceptions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exclude_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exclude_Value1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exclude_Value2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Excluded_Data_Points_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Excludes_this_Point_from_Attenuation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Executions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_existing_rings_option() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exiting_Aegis_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExitingReadOnlyRequiresAegisToBeRestartedClickExitToCloseAegisNowOrExitLaterToUseAegisInLicensedModeTheNextTimeAegisStarts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExitLater() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExitReadOnly() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expansion_Constants() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expansion_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expansion_Factors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExpansionFactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expiration_Date_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expire_After_Days_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expiry_Date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Expiry_Date_UTC() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_explicit_offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explode_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_contains_invalid_charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Data_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Density1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Density2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Detonation_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Detonation_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Icons() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_ID() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Missing_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Opacity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Table_DEPRICATED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_explosive1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosive2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_Drills() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_Hole_Collars_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_Hole_Pivot_Markers_in_all() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_Hole_Toes_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_Holes_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_all_of_the_drills_to_files_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Angular_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Angular_Convention_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Backsight_Points_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_complete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Complete1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Data_Backsight_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_data_set_to_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Detonator_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11732), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
