Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_The_calculated_slope_is_invalid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_charge_length_cannot_be_updated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_chosen_reference_line_contains() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_at_the_bottom_of_the_viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_at_the_top_of_the_viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_hole_collars_that_can_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_hole_toes_that_can_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_report_item_border() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_row_background_for_odd() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_table_grid_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_text_and_line_entities() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_the_text_in_the_various() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_of_various_panels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_used_to_draw_the_delay_text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_used_to_draw_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_used_to_draw_the_hole_labels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_used_to_draw_the_lines_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_color_used_to_draw_the_surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_column_title_that_will_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_cost_model_cannot_be_saved_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_cost_model_cannot_be_saved_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_cost_model_cannot_be_saved_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Cost_Model_Manager_allows_the_user() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Cost_Model_Manger_allows_the_user() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_cost_rule_must_have_unique_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_cost_rule_must_not_have_an_empty() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_current_drill_the_cannot_drill_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_current_explosive_density_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_current_item_doesn_exist_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_current_page_size_is_too_small_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_current_page_size_is_too_small_to1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_dash_style_of_the_dimension_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_database_already_contains_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_default_printer_is_not_valid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_diameter_must_be_greater_than_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_diameter_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_distance_the_dimension_line_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_distance_the_text_is_offset_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_distance_the_text_is_offset_from1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_dongle_trial_period_will_expire_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_dongle_will_expire_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_dongle_will_expire_tomorrow() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_drilling_algorithm_cannot_find() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_easting_value_of_the_current_long() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_end_color_of_the_gradient_applied() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_evaluation_license_has_expired() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_explosive_contains_errors_Fix_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_explosive_doesn_contain_any_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_explosive_is_missing_values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_explosive_is_missing_VOD_curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_explosive_VOD_curve_is_missing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_field_was_generated_using_an_href() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_field_was_generated_using_an_href1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_file_does_not_contain_valid_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_floating_license_server_timed_out() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_folder_doesn_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_reports_cannot_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_rings_have_manual_edits() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_rings_have_manual_edits1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_rings_were_not_created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_rings_were_not_created1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_of_the_text_within_viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_that_will_be_used_to_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_for_the_hole_length_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_for_the_hole_length_text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_in_displaying_the_Delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_in_displaying_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_in_displaying_the_text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_in_the_dimension_text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_in_the_scale_bar_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_to_display_the_azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_font_used_to_display_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_full_version_has_expired() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_hardware_doesn_match_the_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_hole_diameter_and_the_spacing_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_hole_diameter_is_invalid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_hole_diameter_needs_to_be_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_holes_could_not_be_updated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_index_of_the_ring_in_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_information_was_copied_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_intercept_has_not_been_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Iso_Value_corresponding_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Iso_Value_corrisponding_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Iso_Value_of_best_fit_is_the_largest() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Iso_Value_of_best_fit_is_the_largest1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Isovalue_corresponding_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Isovalue_of_best_fit_is_the_largest() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Isovalue_of_best_fit_is_the_largest1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_item_is_already_in_the_database() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_largest_possible_tonnage_for_this() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_largest_possible_volume_for_this() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_length_of_the_arrows_used_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_length_of_the_reference_line_above() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_length_of_the_reference_line_below() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_length_to_draw_the_ring_marker() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_license_has_been_deactivated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_license_has_been_reactivated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_license_is_in_evaluation_mode() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_license_is_valid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_license_will_expire_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_line_style_used_when_drawing_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_location_of_the_top_left_corner_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_mast_pivot_offset_has_to_be_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_mesh_resolution_is_too_small() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_mesh_resolution_is_too_small_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_mesh_resolution_is_too_small1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_meshes_were_added_to_the_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_minimum_height_that_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_minimum_width_of_the_column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_minimum_width_that_the_individual() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_muck_pile_histogram_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21976), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
