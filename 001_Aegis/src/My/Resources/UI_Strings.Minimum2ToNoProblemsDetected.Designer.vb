Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Minimum2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mining_Method() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_minute() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Missing_Point_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Missing_Triangle_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MJ_tonne() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MJ_tonne_MJ_tonne() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_mm() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mobile() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Model_Origin_in_world_coordinates() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Modified_By() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Modify_the_line_style_of_the_planned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Modules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_More_Colors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_More_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Down() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Rings_Menu() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_the_CAD_item_view_with_respect_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_to_Different_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_to_End_of_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_to_New_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_to_Start_of_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Up() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Moving_drill_region_All_manual() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MPa() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MPa_MPa() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ms1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Muck_Pile_DEPRECATED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Muck_Pile_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_multi_mesh_approximation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Multi_Page() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Multiple_charge_diameters_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Multiple_explosive_types_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Multiple_values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Multiple_variables_with_the_same_name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NA() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Already_Exists() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Gallery_Image() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Id_Address_City_Country() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Legend() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Level_Workplace_Division_Beat() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_MineID_Address_City_Country() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_MineLevel_Workplace_Division() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_must_be_Unique() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_of_The_Explosive_Used() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Report_Template() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Slot_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Units_Mean_Comments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name_Value_Unit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Name4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NameWireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NaN() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NE() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Near() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Near_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Nearest_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NetworkName() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Comparison() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Dump_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Mine() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Project_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Project1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Report_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Rotation_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Supplier() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New_Workbook() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_New1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Next() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Next_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_active_ring_set_Cannot_create_rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Blast_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Break_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Comments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Cost_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_cost_rules_to_add() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_destination_ring_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Dongle_Found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_drill_detected_Please_assign_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Drill_Set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Evaluations() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_explosive_set_for_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_File_Generated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_File_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Fragmentation_Engine_Loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Group() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_hints() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_host_rock_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_host_rock_specified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Intersection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Intersection_with_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_legend_specified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_License() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Muckpile() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_ore_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_ore_specified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_pages_could_be_generated_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Path() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_Primers_in_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_No_problems_detected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15496), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
