Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Percent_Loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16888), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16892), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16896), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_of_the_cut_that_is_not_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16900), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_Unloaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16904), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Perpendicular() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16908), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_perpendicular_to_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16912), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Phone() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16916), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Phone_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16920), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Physical_Dimension() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16924), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16928), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Dimension_Text_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16932), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Dimensions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16936), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16940), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16944), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Font_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16948), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Height() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16952), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Height_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16956), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Index() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16960), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16964), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Dimension_Line_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16968), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Point_Dimension_Line_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16972), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivot_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16976), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivoting_Region_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotX() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotXYZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotY() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PivotZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pixel_Format() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_copy_of_the_selected_hole_on_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_Drill_Direction_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_duplicate_copy_of_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_holes_within_the_slot_editor_at() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Place_reference_line_within_the_drift() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Placement_Rule() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_Overlay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_Overlay_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Item_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Press_Escape_To_Cancel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View_Timing_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plan_View1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Editor_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plane_Properties_Discard_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_plane_selected_ring_can_be_created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Options1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Display_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Hole_Overlay_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Dash() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Holes_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Planned_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_check_to_make_sure_that_there() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Choose_Blasts_for_Comparison() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_describe_the_situation_prior() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Provide_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Break_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Break_Mesh1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_Select_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Please_select_ringset_to_operate_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PleaseAskYourNetworkAdministratorToPleaseDeleteComputerFromTheServerAndTryRegisteringAgain0() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plese_Select_Legend_First() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plot_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Plot_Styles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PNG_File_png_png() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PointStyle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Poisson_Ratio() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polyline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polyline_could_not_be_updated_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Polylines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PolylineStyle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position_Drill_Zone_Manually() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Position1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Mass1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume_of_Break_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Volume_of_Break_for_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Weight_of_Break_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Powder_Factor_Weight_of_Break_for_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_PPV1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Precomputing_Strain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Prefix() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Preparing_to_split_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Press_Escape_To_Cancel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Pressure_Scale_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Prev() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Preview() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previous_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previously_calculated_volumes_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Previously_surveyed_rings_and_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primacord_Sensitivity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primacord_Tunnels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primary_Filter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primary_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Colour() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Primer_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17352), bzz)
            End Get
        End Property
    End Class
End Namespace
