Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Toggle_Transparency() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ton() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ton1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage_Broken() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage_by_Size_Range() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnage1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnages_by_Break_Extent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnages_by_Tensile_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tonnes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_tonnes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_tons() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_tons_ft() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tooltip() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_top_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Top_right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charge_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Charges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Cost1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Difference_Voxel_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Distribution_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Explosive_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Host_Rock_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Host_Rock_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(22996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Method() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Number_of_Holes_in_the_Cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Ore_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Ore_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_total_pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Priming_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Tonnage_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Volume_Difference() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Total1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Transparent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Transparent_Hole_ID_background() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Trial() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Trial_Restricted_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Triangles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_True() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_True_Positions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type_of_Sorting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type_of_Sorting_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Type1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UI_Culture_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_check() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_Check_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_check_Selected1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_Lock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_lock_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Un_matched_IREDES_Rings_are_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_calculate_the_backsight_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_find_valid_USB_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unable_to_setup_drill_automatically() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unassigned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unassigned1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unauthorized_Access() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unauthorized_Access_Default_Root() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unblasted_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Uncheck_All_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undefined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Underline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undrilled_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unedited_Ring_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unfortunately_we_were_unable_to_load() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unfortunately_we_were_unable_to_save() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungassed_Column_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungassed_Column_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ungroup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unique_Detonator_Names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unique_Primer_Names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UniqueDelays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Impulse() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Internal_Surface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Parameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Charge_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unit_Postfix() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units_Used() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units_used_to_display_the_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Units1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unknown_error_has_occurred_while() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unknown_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unkown_status_ran_out_of_enumerations() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlicensed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlimited() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unloaded_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unloaded_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unlock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_blast_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_drill_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_mine_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_ring_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_ring_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_rock_context() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrecognized_token_in_scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_unrestricted() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unsequenced_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unspecified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(23344), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
