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
                Return ResourceManager.GetString(k.agb.awqd(10808), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10812), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Intrinsic_Detonation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10816), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10820), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Calculated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10824), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10828), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10832), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10836), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_SD_from_Free() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10840), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Dynamic_Tensile_Strength_Use() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10844), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_table_will_show_an_empty_cell() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10848), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_will_show_row_for_the_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10852), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Each_hole_will_show_row_for_the_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10856), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_East() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10860), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_East_Text() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10864), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Easting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10868), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10872), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Active_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10876), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10880), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Azimuths() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10884), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10888), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Burden_Next() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10892), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Burden_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10896), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Delay_Numbers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10900), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10904), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Dump_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10908), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Dump_Angle1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10912), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Group() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10916), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10920), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit_Ring_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10924), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edit1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10928), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editable_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10932), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EditBlastDeprecated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10936), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Edited_Ring_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10940), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Blast_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10944), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10948), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Project_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10952), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Ring_Set_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10956), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Editing_Scenario_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10960), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10964), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation_Reference_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10968), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Elevation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10972), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10976), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email_Address() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10980), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Email1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10984), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10988), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10992), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10996), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Host_Rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11000), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11004), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11008), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_empty_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11012), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty_Ring1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11016), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Empty1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11020), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_Hole_Free_Position_Mode() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11024), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_panning_inside_of_CAD_item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11028), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_the_arrow_cap_on_the_end_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11032), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enable_the_arrow_cap_on_the_start_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11036), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11040), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11044), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Arrow() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11048), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Arrow_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11052), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Row() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11056), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_X() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11060), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11064), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_End_Z() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11068), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Endcaparrowsettings_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11072), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11076), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11080), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11084), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_of_Break_for_the_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11088), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Factor_of_Break_for_the_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11092), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Internal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11096), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Energy_Internal_Standard_ANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11100), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_custom_reaction_rate_instead_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11104), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_custom_static_tensile_strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11108), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_description_of_the_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11112), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11116), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Delay_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11120), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Delay_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11124), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Diameter_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11128), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11132), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Position() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11136), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Desired_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11140), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_list_of_keywords_associated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11144), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_Create_New_Ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11148), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_name_for_the_custom_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11152), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_for_the_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11156), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_Name_for_the_Plane() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11160), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_name_for_the_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11164), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_azimuth_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11168), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_delay_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11172), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_delay_value_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11176), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_dump_angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11180), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_enter_new_elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11184), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_next_burden_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11188), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_enter_new_offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11192), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_new_previous_burden_value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11196), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_surveyed_hole_information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11200), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_Azimuth_Rotation_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11204), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_desired_length_in_you_would() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11208), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_index_of_the_slot_that_needs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11212), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_laser_line_offset_distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11216), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_name_of_the_project_author() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11220), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Enter_the_page_numbers_and_ranges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11224), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equals() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11228), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equals_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11232), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11236), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Burden_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11240), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11244), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pattern_Spacing_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11248), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11252), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Equivalent_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11256), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EquivalentRadial_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11260), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_EquivalentValues() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11264), bzz)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Err() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11268), bzz)
            End Get
        End Property
    End Class
End Namespace
