Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Percent_Loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_not_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_Unloaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Perpendicular() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_perpendicular_to_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Phone() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Phone_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Physical_Dimension() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Dimension_Text_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Dimensions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Font_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Height() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Height_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Index() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Dimension_Line_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Dimension_Line_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivoting_Region_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotX() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotXYZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotY() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pixel_Format() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_copy_of_the_selected_hole_on_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_Drill_Direction_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_duplicate_copy_of_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_holes_within_the_slot_editor_at() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_reference_line_within_the_drift() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Placement_Rule() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_Overlay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_Overlay_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Item_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Press_Escape_To_Cancel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Timing_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Editor_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Properties_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_plane_selected_ring_can_be_created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Options1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Overlay_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Dash() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_check_to_make_sure_that_there() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Choose_Blasts_for_Comparison() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_describe_the_situation_prior() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Provide_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Break_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Break_Mesh1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_select_ringset_to_operate_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PleaseAskYourNetworkAdministratorToPleaseDeleteComputerFromTheServerAndTryRegisteringAgain0() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plese_Select_Legend_First() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plot_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plot_Styles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PNG_File_png_png() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PointStyle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Poisson_Ratio() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polyline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polyline_could_not_be_updated_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polylines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PolylineStyle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position_Drill_Zone_Manually() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Mass1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume_of_Break_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume_of_Break_for_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Weight_of_Break_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Weight_of_Break_for_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_PPV1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Precomputing_Strain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Prefix() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Preparing_to_split_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Press_Escape_To_Cancel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pressure_Scale_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Prev() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Preview() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previous_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previously_calculated_volumes_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previously_surveyed_rings_and_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primacord_Sensitivity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primacord_Tunnels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primary_Filter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primary_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Colour() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17352), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
