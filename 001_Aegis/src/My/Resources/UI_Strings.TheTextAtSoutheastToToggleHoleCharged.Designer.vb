Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_The_text_to_display_at_the_southeast() As String
            Get
                Return ResourceManager.GetString("str_The_text_to_display_at_the_southeast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_southwest() As String
            Get
                Return ResourceManager.GetString("str_The_text_to_display_at_the_southwest", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_west() As String
            Get
                Return ResourceManager.GetString("str_The_text_to_display_at_the_west", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_thickness_of_the_dimension_line() As String
            Get
                Return ResourceManager.GetString("str_The_thickness_of_the_dimension_line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_thickness_of_the_outline() As String
            Get
                Return ResourceManager.GetString("str_The_thickness_of_the_outline", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_tolerance_used_when_determine() As String
            Get
                Return ResourceManager.GetString("str_The_tolerance_used_when_determine", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_top_color_of_the_graphs_that_Aegis() As String
            Get
                Return ResourceManager.GetString("str_The_top_color_of_the_graphs_that_Aegis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_total_number_of_wireframes() As String
            Get
                Return ResourceManager.GetString("str_The_total_number_of_wireframes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_trial_license_period_will_expire() As String
            Get
                Return ResourceManager.GetString("str_The_trial_license_period_will_expire", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_type_of_item_currently_selected() As String
            Get
                Return ResourceManager.GetString("str_The_type_of_item_currently_selected", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_that_the_elevation_scale() As String
            Get
                Return ResourceManager.GetString("str_The_units_that_the_elevation_scale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_to_display_the_column_value() As String
            Get
                Return ResourceManager.GetString("str_The_units_to_display_the_column_value", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_used_to_display_numeric() As String
            Get
                Return ResourceManager.GetString("str_The_units_used_to_display_numeric", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_used_to_display_the() As String
            Get
                Return ResourceManager.GetString("str_The_units_used_to_display_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_used_to_display_the_pivot() As String
            Get
                Return ResourceManager.GetString("str_The_units_used_to_display_the_pivot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_units_used_to_display_various() As String
            Get
                Return ResourceManager.GetString("str_The_units_used_to_display_various", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_user_is_able_to_override_the() As String
            Get
                Return ResourceManager.GetString("str_The_user_is_able_to_override_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_value_must_be_Double() As String
            Get
                Return ResourceManager.GetString("str_The_value_must_be_Double", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_value_would_result_in_mesh_that() As String
            Get
                Return ResourceManager.GetString("str_The_value_would_result_in_mesh_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_value_would_result_in_mesh_that1() As String
            Get
                Return ResourceManager.GetString("str_The_value_would_result_in_mesh_that1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_values_will_be_copied_to_the() As String
            Get
                Return ResourceManager.GetString("str_The_values_will_be_copied_to_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_width_and_height_of_the_report_item() As String
            Get
                Return ResourceManager.GetString("str_The_width_and_height_of_the_report_item", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_width_of_the_line() As String
            Get
                Return ResourceManager.GetString("str_The_width_of_the_line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_width_of_the_report_item_border() As String
            Get
                Return ResourceManager.GetString("str_The_width_of_the_report_item_border", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_width_of_the_table_grid_lines() As String
            Get
                Return ResourceManager.GetString("str_The_width_of_the_table_grid_lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheActivationCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0() As String
            Get
                Return ResourceManager.GetString("str_TheActivationCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsW" & _
                        "henYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheMasterCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0() As String
            Get
                Return ResourceManager.GetString("str_TheMasterCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenY" & _
                        "ouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_blasts_after_this_one_that() As String
            Get
                Return ResourceManager.GetString("str_There_are_blasts_after_this_one_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_blasts_after_this_that() As String
            Get
                Return ResourceManager.GetString("str_There_are_blasts_after_this_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_blasts_before_this_blast() As String
            Get
                Return ResourceManager.GetString("str_There_are_blasts_before_this_blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_blasts_before_this_blast1() As String
            Get
                Return ResourceManager.GetString("str_There_are_blasts_before_this_blast1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_blasts_prior_to_this_one_that() As String
            Get
                Return ResourceManager.GetString("str_There_are_blasts_prior_to_this_one_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_hole_diameters_within_the() As String
            Get
                Return ResourceManager.GetString("str_There_are_hole_diameters_within_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_no_Rings_in_the_Blast_to() As String
            Get
                Return ResourceManager.GetString("str_There_are_no_Rings_in_the_Blast_to", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_no_rings_to_add_to_the_ring_set() As String
            Get
                Return ResourceManager.GetString("str_There_are_no_rings_to_add_to_the_ring_set", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_no_selected_planes_No_rings() As String
            Get
                Return ResourceManager.GetString("str_There_are_no_selected_planes_No_rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_are_no_values_to_insert_because() As String
            Get
                Return ResourceManager.GetString("str_There_are_no_values_to_insert_because", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_is_an_issue_with_the_folder() As String
            Get
                Return ResourceManager.GetString("str_There_is_an_issue_with_the_folder", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_is_newer_verion_of_Aegis() As String
            Get
                Return ResourceManager.GetString("str_There_is_newer_verion_of_Aegis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_is_no_Blast_to_display() As String
            Get
                Return ResourceManager.GetString("str_There_is_no_Blast_to_display", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_is_not_an_active_blast_in_the() As String
            Get
                Return ResourceManager.GetString("str_There_is_not_an_active_blast_in_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_is_not_an_active_ringset_in_the() As String
            Get
                Return ResourceManager.GetString("str_There_is_not_an_active_ringset_in_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_error_updating_all_of_the() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_error_updating_all_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_error_updating_one_of_the() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_error_updating_one_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_error_updating_some_of_the() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_error_updating_some_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_error_with_the_floating() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_error_with_the_floating", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_issue_printing_to_Please() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_issue_printing_to_Please", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_an_issue_with_the_license() As String
            Get
                Return ResourceManager.GetString("str_There_was_an_issue_with_the_license", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_problem_loading_the_project() As String
            Get
                Return ResourceManager.GetString("str_There_was_problem_loading_the_project", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_problem_with_the_explosive() As String
            Get
                Return ResourceManager.GetString("str_There_was_problem_with_the_explosive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ThereAreUnsavedChangesInYourProjectWouldYouLikeToSaveBeforeEnteringReadOnlyMode() As String
            Get
                Return ResourceManager.GetString("str_ThereAreUnsavedChangesInYourProjectWouldYouLikeToSaveBeforeEnteringReadOnlyMode", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheRingOutlineBridgerWasUnableToGenerateAnyWireframesUsingTheGivenParameters() As String
            Get
                Return ResourceManager.GetString("str_TheRingOutlineBridgerWasUnableToGenerateAnyWireframesUsingTheGivenParameters", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Thermo_chemical_Pressure() As String
            Get
                Return ResourceManager.GetString("str_Thermo_chemical_Pressure", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Thermochemical_Energy() As String
            Get
                Return ResourceManager.GetString("str_Thermochemical_Energy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Thermochemical_Pressure() As String
            Get
                Return ResourceManager.GetString("str_Thermochemical_Pressure", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheSelectedBlastDoesNotContainAnyChargesEmptyBlastOperationCanNotBeExecutedOnThisBlast() As String
            Get
                Return ResourceManager.GetString("str_TheSelectedBlastDoesNotContainAnyChargesEmptyBlastOperationCanNotBeExecutedOnThis" & _
                        "Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheSelectedRingsBelongToOneO() As String
            Get
                Return ResourceManager.GetString("str_TheSelectedRingsBelongToOneO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheServerIsOfflinePleaseCheckToMakeSureItSTurnedOnAndBothItAndYourMachineAreConnectedToTheNetworkAndThenTryAgain0() As String
            Get
                Return ResourceManager.GetString("str_TheServerIsOfflinePleaseCheckToMakeSureItSTurnedOnAndBothItAndYourMachineAreConn" & _
                        "ectedToTheNetworkAndThenTryAgain0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TheSigningCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0() As String
            Get
                Return ResourceManager.GetString("str_TheSigningCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenY" & _
                        "ouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Thickness() As String
            Get
                Return ResourceManager.GetString("str_Thickness", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Third_Rotation() As String
            Get
                Return ResourceManager.GetString("str_Third_Rotation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Third_Rotation_Axis() As String
            Get
                Return ResourceManager.GetString("str_Third_Rotation_Axis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_allows_the_user_to_clear_all_of_the() As String
            Get
                Return ResourceManager.GetString("str_This_allows_the_user_to_clear_all_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_cost_rule_could_not_be_applied() As String
            Get
                Return ResourceManager.GetString("str_This_cost_rule_could_not_be_applied", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_cost_rule_is_not_defined_in_the() As String
            Get
                Return ResourceManager.GetString("str_This_cost_rule_is_not_defined_in_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_grid_shows_all_cost_rules_as_they() As String
            Get
                Return ResourceManager.GetString("str_This_grid_shows_all_cost_rules_as_they", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_grid_shows_all_cost_rules_related() As String
            Get
                Return ResourceManager.GetString("str_This_grid_shows_all_cost_rules_related", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_grid_shows_all_costs_applied_to() As String
            Get
                Return ResourceManager.GetString("str_This_grid_shows_all_costs_applied_to", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_grid_shows_summary_of_the() As String
            Get
                Return ResourceManager.GetString("str_This_grid_shows_summary_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_grid_shows_the_costs_associated() As String
            Get
                Return ResourceManager.GetString("str_This_grid_shows_the_costs_associated", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_operation_only_affects_Holes() As String
            Get
                Return ResourceManager.GetString("str_This_operation_only_affects_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_operation_will_be_applied_to_all() As String
            Get
                Return ResourceManager.GetString("str_This_operation_will_be_applied_to_all", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_option_controls_how_rows_in_the() As String
            Get
                Return ResourceManager.GetString("str_This_option_controls_how_rows_in_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_option_controls_what_column_in() As String
            Get
                Return ResourceManager.GetString("str_This_option_controls_what_column_in", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_option_controls_what_rows_will_be() As String
            Get
                Return ResourceManager.GetString("str_This_option_controls_what_rows_will_be", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_pattern_contains_loaded_holes() As String
            Get
                Return ResourceManager.GetString("str_This_pattern_contains_loaded_holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_Ring_has_manual_edits_All_changes() As String
            Get
                Return ResourceManager.GetString("str_This_Ring_has_manual_edits_All_changes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_delete_the_user_specified() As String
            Get
                Return ResourceManager.GetString("str_This_will_delete_the_user_specified", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_delete_the_user_specified1() As String
            Get
                Return ResourceManager.GetString("str_This_will_delete_the_user_specified1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_delete_the_user_specified2() As String
            Get
                Return ResourceManager.GetString("str_This_will_delete_the_user_specified2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_delete_the_user_specified3() As String
            Get
                Return ResourceManager.GetString("str_This_will_delete_the_user_specified3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_delete_the_user_specified4() As String
            Get
                Return ResourceManager.GetString("str_This_will_delete_the_user_specified4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_will_overwrite_all_changes_you() As String
            Get
                Return ResourceManager.GetString("str_This_will_overwrite_all_changes_you", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tilt() As String
            Get
                Return ResourceManager.GetString("str_Tilt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Time_ms() As String
            Get
                Return ResourceManager.GetString("str_Time_ms", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Time_Occurred() As String
            Get
                Return ResourceManager.GetString("str_Time_Occurred", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Time_per_Length() As String
            Get
                Return ResourceManager.GetString("str_Time_per_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Time_To_Free_Face() As String
            Get
                Return ResourceManager.GetString("str_Time_To_Free_Face", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Timestamp() As String
            Get
                Return ResourceManager.GetString("str_Timestamp", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Timing() As String
            Get
                Return ResourceManager.GetString("str_Timing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Timing_Entry_Mode() As String
            Get
                Return ResourceManager.GetString("str_Timing_Entry_Mode", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Timing1() As String
            Get
                Return ResourceManager.GetString("str_Timing1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TimingManager() As String
            Get
                Return ResourceManager.GetString("str_TimingManager", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Title() As String
            Get
                Return ResourceManager.GetString("str_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_To() As String
            Get
                Return ResourceManager.GetString("str_To", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_To_use_the_license_you_will_need_to_re() As String
            Get
                Return ResourceManager.GetString("str_To_use_the_license_you_will_need_to_re", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe() As String
            Get
                Return ResourceManager.GetString("str_Toe", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_and_Length() As String
            Get
                Return ResourceManager.GetString("str_Toe_and_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Circles() As String
            Get
                Return ResourceManager.GetString("str_Toe_Circles", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Offset() As String
            Get
                Return ResourceManager.GetString("str_Toe_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Offset1() As String
            Get
                Return ResourceManager.GetString("str_Toe_Offset1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Spacing() As String
            Get
                Return ResourceManager.GetString("str_Toe_Spacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Spacing_Next() As String
            Get
                Return ResourceManager.GetString("str_Toe_Spacing_Next", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_Spacing_Previous() As String
            Get
                Return ResourceManager.GetString("str_Toe_Spacing_Previous", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe_XYZ() As String
            Get
                Return ResourceManager.GetString("str_Toe_XYZ", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe1() As String
            Get
                Return ResourceManager.GetString("str_Toe1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe2() As String
            Get
                Return ResourceManager.GetString("str_Toe2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe3() As String
            Get
                Return ResourceManager.GetString("str_Toe3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe4() As String
            Get
                Return ResourceManager.GetString("str_Toe4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe5() As String
            Get
                Return ResourceManager.GetString("str_Toe5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toe6() As String
            Get
                Return ResourceManager.GetString("str_Toe6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Toggle_the_selected_hole_charged() As String
            Get
                Return ResourceManager.GetString("str_Toggle_the_selected_hole_charged", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
