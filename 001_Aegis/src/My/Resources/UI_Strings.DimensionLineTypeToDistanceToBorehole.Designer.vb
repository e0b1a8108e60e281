Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_DimensionLineType_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9892), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionMeasurement_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9896), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionOffsetDirectionSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9900), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionOffsetFromReferenceSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9904), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionTextOffestsettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9908), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionUnitsSettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9912), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disable_Aero_On_Startup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9916), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disable_the_scale_slider_and_let_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9920), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9924), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Blast_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9928), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9932), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_Changes_Question() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9936), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Discard_changes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9940), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DiscardRingMerge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9944), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9948), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Adjacent_Reference_Lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9952), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_adjacent_ring_names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9956), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Adjacent_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9960), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_all_of_the_undrilled_holes_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9964), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_an_elevation_scale_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9968), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_an_outline_of_the_drill_rig_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9972), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_automatically_generated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9976), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Base_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_charges_within_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_circles_representing_the5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Default_Backup_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_edges_outlining_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Empty_Cell() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_empty_tree_nodes_within_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Fields() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_grid_with_detailed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Gridlines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_help_related_to_the_active_tab() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_help_topics_related_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hidden_Wireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hide_Fields() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hide_Fields_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hide_the_fields_in_all_views() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hint_Window_in_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hole_angles_over_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Hole_IDs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_hole_lengths_over_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_holes_and_charges_from_other() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_holes_from_other_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Holes_from_the_rings_in_front() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_horizontal_reference_line_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Imported_Files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_lines_from_the_hole_collar_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_markers_indicating_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_plan_view_of_the_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_planned_holes_alongside() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_planned_holes_overlaid_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_point_on_the_ring_where_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_primers_in_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_reference_line_in_the_table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Report_Editor_Help_Topics() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Ring_Layout_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_rings_that_are_adjacent_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Settings_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_statistics_for_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Stope_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_adjacent_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_boundary_line_around_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_delay_value_of_each_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_hole_numbers_labels_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_holes_associated_with_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_Light_Table_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_long_section_view_looking() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_mesh_slice_as_defined_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_name_associated_with_each() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_properties_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_properties_of_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_reference_line_through() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_results_of_custom_formula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_settings_to_control_how() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_triangles_used_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_the_true_burdens_in_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Undrilled_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_Unit_Selectors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_various_properties_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_contains_long() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_contains_section() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_illustrates_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Display_window_that_illustrates_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayBaseUnits() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayMinimumLineLength_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DisplayMinimumTextLength_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_border_encompasing_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_bounding_box_in_the_stope() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_dimension_object_showing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_grid_containing_detailed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_legend_for_the_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_lines_linking_all_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_delay_timings_and_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_delay_timings_or_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Displays_the_ring_name_at_the_start_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Along_Borehole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Along_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Between_Priming_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_Borehole_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_Collar_of_Hole_to_Top_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_End_of_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_Free_Face_To_DTS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_From_Origin() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_from_the_Sensor_to_the_Center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_to_Borehole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10344), bzz)
            End Get
        End Property

    End Class
End Namespace
