Imports System

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Flip_Rings() As String
            Get
                Return ResourceManager.GetString("str_Flip_Rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Flip_the_look_direction_of_the_ring_so() As String
            Get
                Return ResourceManager.GetString("str_Flip_the_look_direction_of_the_ring_so", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Flip_View() As String
            Get
                Return ResourceManager.GetString("str_Flip_View", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Flipped_the_normals_on() As String
            Get
                Return ResourceManager.GetString("str_Flipped_the_normals_on", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Floating_License_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString("str_Floating_License_Lock_ENABLED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Focus() As String
            Get
                Return ResourceManager.GetString("str_Focus", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font() As String
            Get
                Return ResourceManager.GetString("str_Font", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_Color() As String
            Get
                Return ResourceManager.GetString("str_Font_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_font_size_div_Charge_diameters_or_VOD() As String
            Get
                Return ResourceManager.GetString("str_font_size_div_Charge_diameters_or_VOD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_font_size_div_No_Explosive_Selected_br() As String
            Get
                Return ResourceManager.GetString("str_font_size_div_No_Explosive_Selected_br", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_font_size_div_VOD_curve_is_Invalid_br() As String
            Get
                Return ResourceManager.GetString("str_font_size_div_VOD_curve_is_Invalid_br", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_font_size_div_VOD_curve_is_required_br() As String
            Get
                Return ResourceManager.GetString("str_font_size_div_VOD_curve_is_required_br", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_used_for_legend_text() As String
            Get
                Return ResourceManager.GetString("str_Font_used_for_legend_text", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_used_for_table_text() As String
            Get
                Return ResourceManager.GetString("str_Font_used_for_table_text", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_used_for_the_ring_name_headers() As String
            Get
                Return ResourceManager.GetString("str_Font_used_for_the_ring_name_headers", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_used_to_display_the_delay_timings() As String
            Get
                Return ResourceManager.GetString("str_Font_used_to_display_the_delay_timings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Font_used_to_display_the_delay_timings1() As String
            Get
                Return ResourceManager.GetString("str_Font_used_to_display_the_delay_timings1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_For() As String
            Get
                Return ResourceManager.GetString("str_For", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Force_the_dimension_line_to_display() As String
            Get
                Return ResourceManager.GetString("str_Force_the_dimension_line_to_display", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Forces_the_ring_marker_lines_to_be() As String
            Get
                Return ResourceManager.GetString("str_Forces_the_ring_marker_lines_to_be", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Forces_the_ring_marker_lines_to_be1() As String
            Get
                Return ResourceManager.GetString("str_Forces_the_ring_marker_lines_to_be1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_form_refreshed() As String
            Get
                Return ResourceManager.GetString("str_form_refreshed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Found_dongle() As String
            Get
                Return ResourceManager.GetString("str_Found_dongle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Found_on_Hard_disk() As String
            Get
                Return ResourceManager.GetString("str_Found_on_Hard_disk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_fractional_spacing() As String
            Get
                Return ResourceManager.GetString("str_fractional_spacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fracture_Index() As String
            Get
                Return ResourceManager.GetString("str_Fracture_Index", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragment_Size() As String
            Get
                Return ResourceManager.GetString("str_Fragment_Size", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragment_Size_Distribution() As String
            Get
                Return ResourceManager.GetString("str_Fragment_Size_Distribution", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragment_Zone() As String
            Get
                Return ResourceManager.GetString("str_Fragment_Zone", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragment_Zone_Design() As String
            Get
                Return ResourceManager.GetString("str_Fragment_Zone_Design", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragmentation_Cost_Specification() As String
            Get
                Return ResourceManager.GetString("str_Fragmentation_Cost_Specification", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragmentation_Costs() As String
            Get
                Return ResourceManager.GetString("str_Fragmentation_Costs", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragmentation_Graph() As String
            Get
                Return ResourceManager.GetString("str_Fragmentation_Graph", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragmentation_Graph_Item_has_been() As String
            Get
                Return ResourceManager.GetString("str_Fragmentation_Graph_Item_has_been", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fragmentation_Sizes() As String
            Get
                Return ResourceManager.GetString("str_Fragmentation_Sizes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Free_Face() As String
            Get
                Return ResourceManager.GetString("str_Free_Face", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Free_Face_PPV() As String
            Get
                Return ResourceManager.GetString("str_Free_Face_PPV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Free_Face_SD() As String
            Get
                Return ResourceManager.GetString("str_Free_Face_SD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Free_Face_Stress() As String
            Get
                Return ResourceManager.GetString("str_Free_Face_Stress", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Frequency() As String
            Get
                Return ResourceManager.GetString("str_Frequency", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_From() As String
            Get
                Return ResourceManager.GetString("str_From", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_from_charge_center() As String
            Get
                Return ResourceManager.GetString("str_from_charge_center", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_from_collar() As String
            Get
                Return ResourceManager.GetString("str_from_collar", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_From_file() As String
            Get
                Return ResourceManager.GetString("str_From_file", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_from_hole_collar() As String
            Get
                Return ResourceManager.GetString("str_from_hole_collar", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_from_toe_of_hole() As String
            Get
                Return ResourceManager.GetString("str_from_toe_of_hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ft() As String
            Get
                Return ResourceManager.GetString("str_ft", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ft1() As String
            Get
                Return ResourceManager.GetString("str_ft1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ft2() As String
            Get
                Return ResourceManager.GetString("str_ft2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ft3() As String
            Get
                Return ResourceManager.GetString("str_ft3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Full() As String
            Get
                Return ResourceManager.GetString("str_Full", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Full_CAD_integration() As String
            Get
                Return ResourceManager.GetString("str_Full_CAD_integration", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Full_Path() As String
            Get
                Return ResourceManager.GetString("str_Full_Path", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Full_version_has_expired() As String
            Get
                Return ResourceManager.GetString("str_Full_version_has_expired", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_FULLY_COUPLED() As String
            Get
                Return ResourceManager.GetString("str_FULLY_COUPLED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fume_Class() As String
            Get
                Return ResourceManager.GetString("str_Fume_Class", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fuzzy() As String
            Get
                Return ResourceManager.GetString("str_Fuzzy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Images() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Images", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Item() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Item", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_gallery_item_with_that_name_already() As String
            Get
                Return ResourceManager.GetString("str_gallery_item_with_that_name_already", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gassed_Column_Length() As String
            Get
                Return ResourceManager.GetString("str_Gassed_Column_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GDI_Char_Set() As String
            Get
                Return ResourceManager.GetString("str_GDI_Char_Set", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GDI_Object_Count() As String
            Get
                Return ResourceManager.GetString("str_GDI_Object_Count", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GDI_Vertical_Font() As String
            Get
                Return ResourceManager.GetString("str_GDI_Vertical_Font", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_General() As String
            Get
                Return ResourceManager.GetString("str_General", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_an_expression_that() As String
            Get
                Return ResourceManager.GetString("str_Generate_an_expression_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Field() As String
            Get
                Return ResourceManager.GetString("str_Generate_Field", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Field_Disabled() As String
            Get
                Return ResourceManager.GetString("str_Generate_Field_Disabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Field_for_Selected_Blast() As String
            Get
                Return ResourceManager.GetString("str_Generate_Field_for_Selected_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_field_for_the_selected_blast() As String
            Get
                Return ResourceManager.GetString("str_Generate_field_for_the_selected_blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Isosurface() As String
            Get
                Return ResourceManager.GetString("str_Generate_Isosurface", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Isosurface_for_Active_Blast() As String
            Get
                Return ResourceManager.GetString("str_Generate_Isosurface_for_Active_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generate_Ring_Outlines() As String
            Get
                Return ResourceManager.GetString("str_Generate_Ring_Outlines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generated_by() As String
            Get
                Return ResourceManager.GetString("str_Generated_by", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generated_by_Aegis() As String
            Get
                Return ResourceManager.GetString("str_Generated_by_Aegis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generated_by_Aegis_UTC() As String
            Get
                Return ResourceManager.GetString("str_Generated_by_Aegis_UTC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Generating_Rings() As String
            Get
                Return ResourceManager.GetString("str_Generating_Rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Global_Time() As String
            Get
                Return ResourceManager.GetString("str_Global_Time", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Global_Time_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString("str_Global_Time_Lock_ENABLED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Graph() As String
            Get
                Return ResourceManager.GetString("str_Graph", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Graph_Bottom_Color() As String
            Get
                Return ResourceManager.GetString("str_Graph_Bottom_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Graph_Item_has_been_depreciated() As String
            Get
                Return ResourceManager.GetString("str_Graph_Item_has_been_depreciated", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Graph_Top_Color() As String
            Get
                Return ResourceManager.GetString("str_Graph_Top_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GreaterThan() As String
            Get
                Return ResourceManager.GetString("str_GreaterThan", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GreaterThan_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString("str_GreaterThan_Duplicate_1_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GreaterThanOrEqualTo() As String
            Get
                Return ResourceManager.GetString("str_GreaterThanOrEqualTo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GreaterThanOrEqualTo_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString("str_GreaterThanOrEqualTo_Duplicate_1_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Green() As String
            Get
                Return ResourceManager.GetString("str_Green", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Grid() As String
            Get
                Return ResourceManager.GetString("str_Grid", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Grid_Line_Color() As String
            Get
                Return ResourceManager.GetString("str_Grid_Line_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Grid_Line_Width() As String
            Get
                Return ResourceManager.GetString("str_Grid_Line_Width", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Group() As String
            Get
                Return ResourceManager.GetString("str_Group", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Group_Name() As String
            Get
                Return ResourceManager.GetString("str_Group_Name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GroupName_() As String
            Get
                Return ResourceManager.GetString("str_GroupName_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Groups_of_adjacent_pages_will_be() As String
            Get
                Return ResourceManager.GetString("str_Groups_of_adjacent_pages_will_be", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hardware_ID_from_license() As String
            Get
                Return ResourceManager.GetString("str_Hardware_ID_from_license", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hardware_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString("str_Hardware_Lock_ENABLED", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Head_Fraction() As String
            Get
                Return ResourceManager.GetString("str_Head_Fraction", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Header_Font() As String
            Get
                Return ResourceManager.GetString("str_Header_Font", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Header_Justification() As String
            Get
                Return ResourceManager.GetString("str_Header_Justification", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Header_Text_Column_Title() As String
            Get
                Return ResourceManager.GetString("str_Header_Text_Column_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Headers() As String
            Get
                Return ResourceManager.GetString("str_Headers", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Height() As String
            Get
                Return ResourceManager.GetString("str_Height", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Help() As String
            Get
                Return ResourceManager.GetString("str_Help", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hi() As String
            Get
                Return ResourceManager.GetString("str_Hi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_hide() As String
            Get
                Return ResourceManager.GetString("str_hide", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Details() As String
            Get
                Return ResourceManager.GetString("str_Hide_Details", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Details1() As String
            Get
                Return ResourceManager.GetString("str_Hide_Details1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Fields() As String
            Get
                Return ResourceManager.GetString("str_Hide_Fields", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Lines_Less_Than_Unit() As String
            Get
                Return ResourceManager.GetString("str_Hide_Lines_Less_Than_Unit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Other_Blasts() As String
            Get
                Return ResourceManager.GetString("str_Hide_Other_Blasts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hide_Texts_Less_Than_Unit() As String
            Get
                Return ResourceManager.GetString("str_Hide_Texts_Less_Than_Unit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HideAllOtherBlasts() As String
            Get
                Return ResourceManager.GetString("str_HideAllOtherBlasts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HIGH_ALL_CAPS() As String
            Get
                Return ResourceManager.GetString("str_HIGH_ALL_CAPS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hint_Window_Background_Color() As String
            Get
                Return ResourceManager.GetString("str_Hint_Window_Background_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hint_Window_Text_Color() As String
            Get
                Return ResourceManager.GetString("str_Hint_Window_Text_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole() As String
            Get
                Return ResourceManager.GetString("str_Hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Angle_Rounding_Precision() As String
            Get
                Return ResourceManager.GetString("str_Hole_Angle_Rounding_Precision", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
