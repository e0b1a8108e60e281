Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_No_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Project_or_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Project1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_reference_line_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_ring_exists_at_this_index() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_ring_planes_chosen_to_copy_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Ring_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_rings_evaluated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_rings_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_rotation_convention_detected_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Scenario_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_scenario1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Scenarios_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_selected_charges_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_sizes_and_value_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_sizes_and_values_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_slot_in_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Split_Wireframes_generated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_valid_charge_diameters_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_valid_project_file_was_detected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Viewport_Found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_void_components_found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_void_wireframes_specified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_volumes_assigned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_wireframes_have_been_marked_as() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoLocalServerFound() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoLocationDefinedToAddTheChargeToTheHole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_None() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_None_between_parenthesis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_None_of_the_holes_could_be_changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_None_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_None1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_none2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoneOfTheDesiredMissingModulesAreAvailableToBeCheckedOut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoOffset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Normal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Normal_Vector() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Normal_Vector1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Normal_Vector2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_North() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_North_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Northeast_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Northing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Northwest_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoServerFoundAt01() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_Authenticated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_Checked_Not_obfuscated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_Displayed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_enough_space_for_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_for_Resale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_Found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Priming_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Not_in_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_not_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_not_primed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_not_saved() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Notes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Nothing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Nothing_to_Import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Nothing1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoWireframesCanBeGeneratedForRingSetsWithFewerThanTwoSelectedRings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_of_Capwells() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_Of_Columns() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_of_Detonators() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_Of_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_of_Rings_Ahead() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_of_Rings_Behind() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Number_of_Unit_Charges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Numeric() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NW() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_Direction() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_Direction_Down() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_Direction_Up() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_distance_for_the_timing_text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_from_End_should_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_offset_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_Mode() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_to_Start_should_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset_used_when_positioning_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Offsets_the_text_for_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_OK() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_holes_could_not_be_changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_holes_could_not_be_changed1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_holes_could_not_be_changed2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_holes_didn_change_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_rings_contains_no_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_rings_doesn_have_valid_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_of_the_selected_priming_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_or_more_isosurfaces_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_or_more_of_the_selected_charges_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_or_more_of_the_selected_charges_are1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_or_more_of_the_selected_charges_do() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_One_or_more_of_the_selected_charges_do1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Only_Holes_Part_of_a_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Only_Rings_That_Are_Part_of_a_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Only_Rings_That_Are_Part_of_a_Blast_Dont_Leave_Space() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Only_Rings_That_Are_Part_of_a_Blast_Leave_Space() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Opacity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Opacity1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Open() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Open_a_read_only_database_view_of_the_selected_explosive() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Open_a_read_only_view_of_the_selected_detonator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Open_a_read_only_view_of_the_selected_primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15960), resourceCulture)
            End Get
        End Property

    End Class

End Namespace
