Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_The_muck_pile_table_item_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_slot_as_it_will_be_seen_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_of_the_slot_cannot_be_nothing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_name_used_for_the_table_file_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_new_diameter_is_too_large_for_one_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_new_ring_is_not_on_the_reference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_northing_value_of_the_current_long() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_columns_is_less_than_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_decimal_places_to_show2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_holes_in_the_cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_ahead_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_ahead_of_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_behind_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_rings_behind_the_current1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_users_has_been_exceeded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_number_of_voxels_appears_to_be_too() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pattern_must_be_completely() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_per_blast_bar_chart_item_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pivoting_region_for_the_ring_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_pivoting_region_is_unavailable() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Plan_View_Timing_cannot_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_point_to_use_to_determine_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_position_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_position_of_the_hole1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_previous_blasts_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_project_does_not_contain_any() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_relative_elevation_offset_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_report_item_background_color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_cannot_be_changed_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_does_not_contain_any_loading() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_does_not_contain_any_priming() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_in_scenario_ringset_was() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_loading_parameters_do_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_priming_parameters_do_not2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ring_set_has_an_associated_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rings_already_exist_in_the_ring_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reference_line_can_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reports_may_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_ringset_reports_may_now_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_RMR_has_to_be_between_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rock_contains_errors_Fix_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_rock_is_missing_values_Return_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scale_must_match_the_scale_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_does_not_contain_any() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_does_not_contain_any1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_scenario_name_cannot_be_empty() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_charges_cannot_be2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_Detonator_is_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_does_not_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_doesn_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_file_is_not_wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_page_contains_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_reference_line_doesn() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_ring_belong_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_ring_was_invalid_It_has() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_rings_belong_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_rings_belong_to_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_slot_pattern_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_template_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_selected_workbook_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_signature_was_not_valid_for_this() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrow_head_at_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrow_head_at_the_ending() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_of_the_arrows_used_to_indicate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_to_draw_the_hole_circles_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_size_to_draw_the_hole_circles_on_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slope_has_not_been_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slot_contains_the_following_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_slot_must_have_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_project_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_ring_set_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_ring_set_is_no_longer_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_scenario_cannot_be_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_source_scenario_is_no_longer_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_needs_to_be_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_cannot_be1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_spacing_to_burden_ratio_should_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_start_color_of_the_gradient() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_stress_at_the_free_face_exceeds_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_stress_at_the_free_face_is_below_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_applied_to_all_of_the_docking() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_angle_to_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_the_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_of_the_outer_circle_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_charges_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_charges_from_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_holes_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_holes_from_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_lines_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_planned_hole_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_planned_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_to_draw_the_surveyed_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_style_used_to_draw_the_surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_subsequent_blasts_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_target_directory_is_invalid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_does_not_contain_any_valid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_that_will_be_displayed_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_east() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_north() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_northeast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_northwest() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_text_to_display_at_the_south() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22424), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
