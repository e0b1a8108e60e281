Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_The_muck_pile_table_item_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_slot_as_it_will_be_seen_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_slot_cannot_be_nothing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_used_for_the_table_file_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_new_diameter_is_too_large_for_one_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_new_ring_is_not_on_the_reference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_northing_value_of_the_current_long() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_columns_is_less_than_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_holes_in_the_cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_ahead_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_ahead_of_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_behind_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_behind_the_current1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_users_has_been_exceeded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_voxels_appears_to_be_too() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pattern_must_be_completely() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_per_blast_bar_chart_item_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pivoting_region_for_the_ring_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pivoting_region_is_unavailable() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Plan_View_Timing_cannot_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_point_to_use_to_determine_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_position_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_position_of_the_hole1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_previous_blasts_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_project_does_not_contain_any() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_relative_elevation_offset_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_report_item_background_color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_cannot_be_changed_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_does_not_contain_any_loading() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_does_not_contain_any_priming() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_in_scenario_ringset_was() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_loading_parameters_do_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_set_has_an_associated_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rings_already_exist_in_the_ring_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reference_line_can_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reports_may_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reports_may_now_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_RMR_has_to_be_between_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rock_contains_errors_Fix_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rock_is_missing_values_Return_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scale_must_match_the_scale_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_does_not_contain_any() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_does_not_contain_any1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_name_cannot_be_empty() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_Detonator_is_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_does_not_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_doesn_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_is_not_wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_page_contains_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_reference_line_doesn() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_ring_belong_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_ring_was_invalid_It_has() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_rings_belong_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_rings_belong_to_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_slot_pattern_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_template_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_workbook_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_signature_was_not_valid_for_this() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrow_head_at_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrow_head_at_the_ending() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrows_used_to_indicate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_to_draw_the_hole_circles_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_to_draw_the_hole_circles_on_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slope_has_not_been_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slot_contains_the_following_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slot_must_have_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_project_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_ring_set_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_ring_set_is_no_longer_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_scenario_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_scenario_is_no_longer_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_needs_to_be_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_cannot_be1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_should_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_start_color_of_the_gradient() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_stress_at_the_free_face_exceeds_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_stress_at_the_free_face_is_below_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_applied_to_all_of_the_docking() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_angle_to_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_the_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_the_outer_circle_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_charges_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22352), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_charges_from_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22356), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_holes_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22360), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_holes_from_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22364), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22368), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_lines_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22372), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_planned_hole_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22376), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_planned_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22380), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_surveyed_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22384), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_used_to_draw_the_surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22388), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_subsequent_blasts_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22392), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_target_directory_is_invalid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22396), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_does_not_contain_any_valid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22400), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_that_will_be_displayed_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22404), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_east() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22408), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_north() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22412), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_northeast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22416), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_northwest() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_south() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22424), bzz)
            End Get
        End Property
    End Class
End Namespace
