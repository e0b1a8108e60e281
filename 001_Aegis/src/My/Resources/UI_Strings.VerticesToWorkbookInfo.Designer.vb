Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Vertices() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vi_Intercept() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vi_Slope() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_Dump_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_Flipped() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_Rotation_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_the_current_host_rock_in_the_rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_the_current_ore_in_the_rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View_the_scenario_costs_calculated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_View6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Bottom_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Text_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Text_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Text_Inside_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Text_Outline_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Text_Outline_Thickness() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport_Top_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Viewport1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Visibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Visible() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Visible_Columns() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Visible_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Visualization() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_At_Reaction_Rate_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Beta_Calculator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Graph() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Graph_Item_has_been_depreciated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Maximum_Manufactured_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Minimum_Manufactured_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Pattern_Calculator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD_Plot_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VOD1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Approximation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Approximation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Hole_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Hole_Empty() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Mesh_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Void_Voxels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Voids() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Volumes_may_be_inaccurate_due_to_an() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Volumes_may_be_inaccurate_due_to_an1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_vox_void() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Voxelization_of_relaxed_by() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VULCAN() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vulcan_API_based_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vulcan_API_Issue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vulcan_API_Licensing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Want_to_save_your_changes_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_Left_Blasts_Should_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_Right_Blasts_Should_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_ring_contains_charged_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_ring_contains_empty_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_ring_contains_holes_with() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_The_selected_drill_has() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warning_wmf_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Warnings_while_loading_surveyed_data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Water_Resistant() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_Velocity_Vector() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_Velocity1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_velocity2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_velocity3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_Velocity4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave_Velocity5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wave1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Weight_Per_Delay_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Weight1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_West() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_West_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_When_set_to_true_Aegis_will_attempt_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_When_Stope_Limit_is_set_and_holes_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_When_true_hint_window_will_popup_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Whether_or_not_the_background_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Whether_or_not_the_hole_listings_table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Whether_to_display_the_index_value_as() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Whether_to_reverse_the_order_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Which_holes_to_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Which_rings_to_display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_While_moving_or_placing_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Width_of_the_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Width_of_the_table_grid_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Window() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Window_Gradient_End_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Window_Gradient_Start_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_window_that_displays_view_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Windows_explorer_will_display_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_WindowsIsMissingSomeCertificatesPleaseMakeSureToAcceptTheDialogsWhenYouRetryInstallation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wipfrag_curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wipfrag_data_file_csv_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wireframe_Merge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_wireframe_of_equal_distance_from_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wireframe_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_wireframe_type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_wireframe_with_that_name_Already() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Wireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_WireframeStyle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Workbook() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Workbook_Info() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(24276), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
