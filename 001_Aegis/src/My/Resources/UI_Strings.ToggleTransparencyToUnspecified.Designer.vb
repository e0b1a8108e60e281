Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Toggle_Transparency() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22876), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ton() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22880), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ton1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22884), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22888), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage_Broken() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22892), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage_by_Size_Range() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22896), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22900), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnages_by_Break_Extent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22904), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnages_by_Tensile_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22908), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22912), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_tonnes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22916), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_tons() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22920), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_tons_ft() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22924), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tooltip() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22928), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22932), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22936), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22940), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_top_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22944), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22948), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22952), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22956), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charge_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22960), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22964), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22968), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Cost1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22972), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Difference_Voxel_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22976), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Distribution_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Explosive_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Host_Rock_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Host_Rock_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Method() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Number_of_Holes_in_the_Cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Ore_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Ore_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_total_pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Priming_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Transparent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Transparent_Hole_ID_background() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Trial() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Trial_Restricted_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Triangles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_True() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_True_Positions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type_of_Sorting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type_of_Sorting_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_UI_Culture_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_check() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_Check_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_check_Selected1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_Lock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_lock_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_matched_IREDES_Rings_are_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_calculate_the_backsight_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_find_valid_USB_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_setup_drill_automatically() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unassigned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unassigned1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unauthorized_Access() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unauthorized_Access_Default_Root() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unblasted_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Uncheck_All_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undefined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Underline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undrilled_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unedited_Ring_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unfortunately_we_were_unable_to_load() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unfortunately_we_were_unable_to_save() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungassed_Column_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungassed_Column_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungroup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unique_Detonator_Names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unique_Primer_Names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_UniqueDelays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Impulse() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Internal_Surface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Parameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Postfix() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units_Used() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units_used_to_display_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unknown_error_has_occurred_while() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unknown_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unkown_status_ran_out_of_enumerations() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlicensed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlimited() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unloaded_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unloaded_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_blast_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_drill_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_mine_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_ring_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_ring_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_rock_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrestricted() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unsequenced_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unspecified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23344), bzz)
            End Get
        End Property
    End Class
End Namespace
