Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_DimensionLineType_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionMeasurement_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionOffsetDirectionSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionOffsetFromReferenceSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionTextOffestsettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionUnitsSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disable_Aero_On_Startup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disable_the_scale_slider_and_let_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Blast_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Changes_Question() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_changes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DiscardRingMerge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Adjacent_Reference_Lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_adjacent_ring_names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Adjacent_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_all_of_the_undrilled_holes_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_an_elevation_scale_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_an_outline_of_the_drill_rig_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_automatically_generated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Base_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_charges_within_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Default_Backup_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_edges_outlining_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Empty_Cell() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_empty_tree_nodes_within_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Fields() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_grid_with_detailed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Gridlines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_help_related_to_the_active_tab() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_help_topics_related_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hidden_Wireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hide_Fields() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hide_Fields_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hide_the_fields_in_all_views() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hint_Window_in_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hole_angles_over_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hole_IDs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hole_lengths_over_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_holes_and_charges_from_other() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_holes_from_other_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Holes_from_the_rings_in_front() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_horizontal_reference_line_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Imported_Files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_lines_from_the_hole_collar_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_markers_indicating_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_plan_view_of_the_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_planned_holes_alongside() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_planned_holes_overlaid_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_point_on_the_ring_where_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_primers_in_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_reference_line_in_the_table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Report_Editor_Help_Topics() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Ring_Layout_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_rings_that_are_adjacent_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Settings_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_statistics_for_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Stope_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_adjacent_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_boundary_line_around_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_delay_value_of_each_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_hole_numbers_labels_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_holes_associated_with_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_Light_Table_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_long_section_view_looking() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_mesh_slice_as_defined_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_name_associated_with_each() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_properties_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_properties_of_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_reference_line_through() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_results_of_custom_formula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_settings_to_control_how() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_triangles_used_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_true_burdens_in_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Undrilled_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Unit_Selectors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_various_properties_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_contains_long() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_contains_section() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_illustrates_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_illustrates_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayBaseUnits() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayMinimumLineLength_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayMinimumTextLength_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_border_encompasing_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_bounding_box_in_the_stope() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_dimension_object_showing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_grid_containing_detailed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_legend_for_the_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_lines_linking_all_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_delay_timings_and_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_delay_timings_or_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_ring_name_at_the_start_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Along_Borehole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Along_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Between_Priming_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_Borehole_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_Collar_of_Hole_to_Top_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_End_of_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_Free_Face_To_DTS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_Origin() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_the_Sensor_to_the_Center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_to_Borehole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10344), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
