Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Public Class UI_Strings
        
        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength_Use() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10808), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10812), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Intrinsic_Detonation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10816), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10820), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Calculated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10824), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10828), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10832), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10836), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_SD_from_Free() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10840), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Use() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10844), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_table_will_show_an_empty_cell() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10848), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_will_show_row_for_the_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10852), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_will_show_row_for_the_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10856), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_East() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10860), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_East_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10864), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Easting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10868), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10872), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Active_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10876), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10880), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Azimuths() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10884), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10888), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Burden_Next() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10892), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Burden_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10896), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Delay_Numbers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10900), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10904), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Dump_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10908), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Dump_Angle1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10912), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Group() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10916), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10920), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Ring_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10924), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10928), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editable_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10932), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EditBlastDeprecated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10936), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edited_Ring_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10940), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Blast_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10944), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10948), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Project_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10952), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Ring_Set_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10956), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Scenario_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10960), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10964), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation_Reference_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10968), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10972), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10976), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email_Address() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10980), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10984), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10988), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10992), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10996), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Host_Rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11000), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11004), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11008), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_empty_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11012), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Ring1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11016), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11020), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_Hole_Free_Position_Mode() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11024), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_panning_inside_of_CAD_item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11028), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_the_arrow_cap_on_the_end_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11032), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_the_arrow_cap_on_the_start_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11036), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11040), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11044), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Arrow() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11048), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Arrow_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11052), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Row() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11056), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_X() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11060), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11064), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Z() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11068), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Endcaparrowsettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11072), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11076), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11080), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11084), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_of_Break_for_the_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11088), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_of_Break_for_the_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11092), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Internal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11096), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Internal_Standard_ANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11100), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_custom_reaction_rate_instead_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11104), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_custom_static_tensile_strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11108), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_description_of_the_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11112), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11116), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Delay_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11120), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Delay_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11124), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Diameter_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11128), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11132), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11136), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11140), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_list_of_keywords_associated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11144), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_Create_New_Ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11148), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_name_for_the_custom_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11152), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_for_the_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11156), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_for_the_Plane() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11160), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_name_for_the_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11164), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_azimuth_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11168), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_delay_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11172), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_delay_value_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11176), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_dump_angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11180), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_enter_new_elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11184), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_next_burden_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11188), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_enter_new_offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11192), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_previous_burden_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11196), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_surveyed_hole_information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11200), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_Azimuth_Rotation_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11204), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_desired_length_in_you_would() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11208), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_index_of_the_slot_that_needs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11212), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_laser_line_offset_distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11216), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_name_of_the_project_author() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11220), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_page_numbers_and_ranges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11224), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equals() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11228), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equals_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11232), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11236), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Burden_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11240), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11244), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Spacing_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11248), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11252), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11256), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EquivalentRadial_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11260), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EquivalentValues() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11264), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Err() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11268), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
