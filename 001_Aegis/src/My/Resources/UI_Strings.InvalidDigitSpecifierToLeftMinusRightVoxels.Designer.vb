Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Invalid_digit_specifier() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Format_Specified_for_date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Input() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_input_Value_cannot_be_less() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_input_Value_cannot_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_license_block_No_text_could_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_License_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Objects_in_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_operation_Cannot_change_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_operation_Cannot_change_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_invalid_plane_selected_ring_can_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_PrimingPoints_Text_Message() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_signature() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Slot_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_value_Value_cannot_be_greater() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_value_Value_cannot_be_less() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_value_Value_cannot_be_NaN() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalidation_No_Priming_InBlast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invert() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invert_Check_State() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invert_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_IREDES_Format_xml_xml() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_IREDES_Quality_Report_Survey_Files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_IREDES_Quality_Report_xml_xml() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Break_Workbook() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Break_Workbook_Issue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Exception() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Exceptions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_folder_is_not_accessible() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Gallery_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Legend_Legend_Legend() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Report_Template() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_calmeZo_Aegis_Slot_Pattern_Slot_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Is_an_Electronic_Delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Is_Transparent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Iso_Surface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Iso_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isodistance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_all_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_and_volume_information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_and_volumes_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_Error_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_may_be_inaccurate_due_to_an() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isosurface_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_isosurface1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_isosurface2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Isovalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Italic() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item_Viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_JRC() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_JRC1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Justification() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keep_Aspect_Ratio() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keep_change() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keep_change1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keep_Charges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keep_Charges_and_Blasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Keywords() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_kg_tonne() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_kg_tonne_kg_tonne() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Kurtosis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Label() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Label_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Label1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Labour() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Laser_Line_Offset_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Laser_Lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Laser_Lines_and_Ring_Markers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Last() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Last_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Last_Modified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Last_Modified1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_last_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Last_Opened() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Launch_Build_Lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Launch_the_VOD_Pattern_Calculator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Launch_window_to_allow_you_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Launching_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Launching_License_Dialog() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Layout() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_lbs_ft() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lead_Wire_or_Shock_Tube_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Host_Rock_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_IDs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Ore_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Ore_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Total_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blast_Total_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Blasts_Must_Contain_at_Least_One() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Break_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Click_To_Add_Points_Right_Click() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Host_Rock_Voxel_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Host_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Ore_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Ore_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Ore_Voxel_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14072), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
