Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Sequence_Table() As String
            Get
                Return ResourceManager.GetString("str_Sequence_Table", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sequencing_Error() As String
            Get
                Return ResourceManager.GetString("str_Sequencing_Error", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Server() As String
            Get
                Return ResourceManager.GetString("str_Server", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Server_validation_failed() As String
            Get
                Return ResourceManager.GetString("str_Server_validation_failed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ServerFound() As String
            Get
                Return ResourceManager.GetString("str_ServerFound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ServerIP() As String
            Get
                Return ResourceManager.GetString("str_ServerIP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ServerName() As String
            Get
                Return ResourceManager.GetString("str_ServerName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ServerURL() As String
            Get
                Return ResourceManager.GetString("str_ServerURL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Breakthrough() As String
            Get
                Return ResourceManager.GetString("str_Set_Breakthrough", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Collar_and_Toe_Spacing_Manually() As String
            Get
                Return ResourceManager.GetString("str_Set_Collar_and_Toe_Spacing_Manually", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Desired_Host_Rock_Fragmentation() As String
            Get
                Return ResourceManager.GetString("str_Set_Desired_Host_Rock_Fragmentation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Desired_Ore_Fragmentation() As String
            Get
                Return ResourceManager.GetString("str_Set_Desired_Ore_Fragmentation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Host_Rock_Fragmentation_Costs() As String
            Get
                Return ResourceManager.GetString("str_Set_Host_Rock_Fragmentation_Costs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_if_the_hole_is_loaded() As String
            Get
                Return ResourceManager.GetString("str_Set_if_the_hole_is_loaded", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_if_the_slot_background_is() As String
            Get
                Return ResourceManager.GetString("str_Set_if_the_slot_background_is", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_if_the_slot_background_is1() As String
            Get
                Return ResourceManager.GetString("str_Set_if_the_slot_background_is1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Mesh_Depth() As String
            Get
                Return ResourceManager.GetString("str_Set_Mesh_Depth", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_Ore_Fragmentation_Costs() As String
            Get
                Return ResourceManager.GetString("str_Set_Ore_Fragmentation_Costs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_prefix_string() As String
            Get
                Return ResourceManager.GetString("str_Set_prefix_string", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_the_method_used_for_calculating() As String
            Get
                Return ResourceManager.GetString("str_Set_the_method_used_for_calculating", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_the_opacity_on_the_explosive_color() As String
            Get
                Return ResourceManager.GetString("str_Set_the_opacity_on_the_explosive_color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Set_this_option_to_true_to_use_the_true() As String
            Get
                Return ResourceManager.GetString("str_Set_this_option_to_true_to_use_the_true", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_all_hole_cells_background_color() As String
            Get
                Return ResourceManager.GetString("str_Sets_all_hole_cells_background_color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_line_stle_for_the_internal_border() As String
            Get
                Return ResourceManager.GetString("str_Sets_line_stle_for_the_internal_border", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_line_style_for_ring_marker_lines() As String
            Get
                Return ResourceManager.GetString("str_Sets_line_style_for_ring_marker_lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_line_width_for_the_internal() As String
            Get
                Return ResourceManager.GetString("str_Sets_line_width_for_the_internal", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_line_width_for_the_ring_marker() As String
            Get
                Return ResourceManager.GetString("str_Sets_line_width_for_the_ring_marker", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_the_alternate_row_coloring_for() As String
            Get
                Return ResourceManager.GetString("str_Sets_the_alternate_row_coloring_for", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_the_alternate_row_coloring_for1() As String
            Get
                Return ResourceManager.GetString("str_Sets_the_alternate_row_coloring_for1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sets_the_color_of_the_internal_border() As String
            Get
                Return ResourceManager.GetString("str_Sets_the_color_of_the_internal_border", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_sets_the_color_of_the_ring_marker_lines() As String
            Get
                Return ResourceManager.GetString("str_sets_the_color_of_the_ring_marker_lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Settings() As String
            Get
                Return ResourceManager.GetString("str_Settings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Settings_Backup_File_zip_zip() As String
            Get
                Return ResourceManager.GetString("str_Settings_Backup_File_zip_zip", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Settings_restored() As String
            Get
                Return ResourceManager.GetString("str_Settings_restored", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SG() As String
            Get
                Return ResourceManager.GetString("str_SG", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_shaded() As String
            Get
                Return ResourceManager.GetString("str_shaded", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter() As String
            Get
                Return ResourceManager.GetString("str_Shatter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Extent() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Extent", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Extent_Radius() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Extent_Radius", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Extent_Tonnage() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Extent_Tonnage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Zone() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Zone", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Zone_Radius() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Zone_Radius", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shatter_Zone_Tonnage() As String
            Get
                Return ResourceManager.GetString("str_Shatter_Zone_Tonnage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shear_Modulus() As String
            Get
                Return ResourceManager.GetString("str_Shear_Modulus", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shortest_distance() As String
            Get
                Return ResourceManager.GetString("str_Shortest_distance", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Shortest_distance_polylines_not() As String
            Get
                Return ResourceManager.GetString("str_Shortest_distance_polylines_not", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_show() As String
            Get
                Return ResourceManager.GetString("str_show", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Adjacent_Reference_Lines() As String
            Get
                Return ResourceManager.GetString("str_Show_Adjacent_Reference_Lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Adjacent_Rings() As String
            Get
                Return ResourceManager.GetString("str_Show_Adjacent_Rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_All() As String
            Get
                Return ResourceManager.GetString("str_Show_All", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_all_of_the_details_associated() As String
            Get
                Return ResourceManager.GetString("str_Show_all_of_the_details_associated", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Arrows() As String
            Get
                Return ResourceManager.GetString("str_Show_Arrows", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Arrows_Description() As String
            Get
                Return ResourceManager.GetString("str_Show_Arrows_Description", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Block_Model_Slice() As String
            Get
                Return ResourceManager.GetString("str_Show_Block_Model_Slice", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Burden_Circles() As String
            Get
                Return ResourceManager.GetString("str_Show_Burden_Circles", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Charges() As String
            Get
                Return ResourceManager.GetString("str_Show_Charges", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Compass() As String
            Get
                Return ResourceManager.GetString("str_Show_Compass", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Current_Dump_Convention() As String
            Get
                Return ResourceManager.GetString("str_Show_Current_Dump_Convention", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Current_Rotation_Convention() As String
            Get
                Return ResourceManager.GetString("str_Show_Current_Rotation_Convention", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Delay() As String
            Get
                Return ResourceManager.GetString("str_Show_Delay", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Delay_for_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Delay_for_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Delay_Period_Number() As String
            Get
                Return ResourceManager.GetString("str_Show_Delay_Period_Number", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Delay_Values() As String
            Get
                Return ResourceManager.GetString("str_Show_Delay_Values", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Details() As String
            Get
                Return ResourceManager.GetString("str_Show_Details", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Details1() As String
            Get
                Return ResourceManager.GetString("str_Show_Details1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Dimension_Lines() As String
            Get
                Return ResourceManager.GetString("str_Show_Dimension_Lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Dimensions() As String
            Get
                Return ResourceManager.GetString("str_Show_Dimensions", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Display_Guides() As String
            Get
                Return ResourceManager.GetString("str_Show_Display_Guides", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Drill_Rig_Outline() As String
            Get
                Return ResourceManager.GetString("str_Show_Drill_Rig_Outline", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Elevation() As String
            Get
                Return ResourceManager.GetString("str_Show_Elevation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Elevation_Scale() As String
            Get
                Return ResourceManager.GetString("str_Show_Elevation_Scale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Empty_Tree_Nodes() As String
            Get
                Return ResourceManager.GetString("str_Show_Empty_Tree_Nodes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Grid() As String
            Get
                Return ResourceManager.GetString("str_Show_Grid", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Grid_Labels() As String
            Get
                Return ResourceManager.GetString("str_Show_Grid_Labels", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Grid_lines() As String
            Get
                Return ResourceManager.GetString("str_Show_Grid_lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Angles() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Angles", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Collar_Pivot_Lines() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Collar_Pivot_Lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Collars() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Collars", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Ids() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Ids", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Labels() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Labels", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Lengths() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Lengths", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Hole_Toes() As String
            Get
                Return ResourceManager.GetString("str_Show_Hole_Toes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Horizontal_Reference_Line() As String
            Get
                Return ResourceManager.GetString("str_Show_Horizontal_Reference_Line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Imported_Files() As String
            Get
                Return ResourceManager.GetString("str_Show_Imported_Files", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Internal_Border() As String
            Get
                Return ResourceManager.GetString("str_Show_Internal_Border", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Legend() As String
            Get
                Return ResourceManager.GetString("str_Show_Legend", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Light_Table_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Light_Table_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Light_Table_Lines() As String
            Get
                Return ResourceManager.GetString("str_Show_Light_Table_Lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Only_Ring_Part_of_a_Blast() As String
            Get
                Return ResourceManager.GetString("str_Show_Only_Ring_Part_of_a_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_or_hide_holes_that_were() As String
            Get
                Return ResourceManager.GetString("str_Show_or_hide_holes_that_were", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_or_hide_the_planned_holes_that_are() As String
            Get
                Return ResourceManager.GetString("str_Show_or_hide_the_planned_holes_that_are", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Overlay_of_Planned_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Overlay_of_Planned_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Pivot_Automatic_Pivot_Names() As String
            Get
                Return ResourceManager.GetString("str_Show_Pivot_Automatic_Pivot_Names", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Pivot_Offset_Distances() As String
            Get
                Return ResourceManager.GetString("str_Show_Pivot_Offset_Distances", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Pivot_Point_Dimensions() As String
            Get
                Return ResourceManager.GetString("str_Show_Pivot_Point_Dimensions", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Pivot_Points() As String
            Get
                Return ResourceManager.GetString("str_Show_Pivot_Points", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Pivots() As String
            Get
                Return ResourceManager.GetString("str_Show_Pivots", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Planned_Hole_Overlays() As String
            Get
                Return ResourceManager.GetString("str_Show_Planned_Hole_Overlays", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Planned_Hole_Settings() As String
            Get
                Return ResourceManager.GetString("str_Show_Planned_Hole_Settings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Planned_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Planned_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Primers() As String
            Get
                Return ResourceManager.GetString("str_Show_Primers", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Reference_Line() As String
            Get
                Return ResourceManager.GetString("str_Show_Reference_Line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Reference_Point() As String
            Get
                Return ResourceManager.GetString("str_Show_Reference_Point", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Ring_Headers() As String
            Get
                Return ResourceManager.GetString("str_Show_Ring_Headers", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Ring_Markers() As String
            Get
                Return ResourceManager.GetString("str_Show_Ring_Markers", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Ring_Names() As String
            Get
                Return ResourceManager.GetString("str_Show_Ring_Names", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Scale() As String
            Get
                Return ResourceManager.GetString("str_Show_Scale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Scale_Ratio() As String
            Get
                Return ResourceManager.GetString("str_Show_Scale_Ratio", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Sequence() As String
            Get
                Return ResourceManager.GetString("str_Show_Sequence", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Slot_Background() As String
            Get
                Return ResourceManager.GetString("str_Show_Slot_Background", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Slot_Boundary() As String
            Get
                Return ResourceManager.GetString("str_Show_Slot_Boundary", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_Slot_Holes() As String
            Get
                Return ResourceManager.GetString("str_Show_Slot_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_slot_holes_along_with_the_other() As String
            Get
                Return ResourceManager.GetString("str_Show_slot_holes_along_with_the_other", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_the_hole_pivot_points_on_the_plan() As String
            Get
                Return ResourceManager.GetString("str_Show_the_hole_pivot_points_on_the_plan", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Show_the_Number_of_Detonators() As String
            Get
                Return ResourceManager.GetString("str_Show_the_Number_of_Detonators", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
