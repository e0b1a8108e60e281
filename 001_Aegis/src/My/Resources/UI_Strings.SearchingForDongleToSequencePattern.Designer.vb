Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Searching_for_valid_dongle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_Vulcan_API() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_Networks() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SearchingForLocalServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Second_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Second_Rotation_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Filter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Filter_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_section() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_a_new_Aegis_Root() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_a_new_Root_folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Aegis_License_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_charges_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_cost_model_to_apply_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_cost_model_to_apply_to_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Custom_Viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Datamine_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Directory() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Drilling_Volume_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Export_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Export_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_to_Import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_to_Import_Rings_From() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Folder_to_Export_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Folder_to_Save_Results() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Hatch_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_holes_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Host_Rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Exception_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_exception_File1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Project_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Project_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_License_File_to_Open() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Mesh_for_Best_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_mesh_to_close_any_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_mesh_to_close_any_holes_Hit_ESC() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_meshes_to_Clean_Right_Click() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Meshes_to_Merge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_number_of_wireframes_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Ore_Contact_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Path_to_Vulcan_install() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Priming_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_priming_points_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Rings_to_Evaluate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Slot_Deck() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_supported_mesh_file_to_be_added() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Surveyed_Holes_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_block_model_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_columns_to_display_by() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_diameter_of_the_hole_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_that_contians_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_all() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_all_dump() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_mines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_rocks() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_Folder_where_the_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_location_in_the_view_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_name_to_save_the_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_type_of_data_that_the_column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_two_meshes_to_merge_Hit_ESC_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_two_wireframes_to_merge_Press() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Unselect_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Void_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_whether_to_represent_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wipfrag_data_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wipfrag_data_file_to_import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframe_to_add_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframe_to_close_any_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframe_to_preform_CMS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframe_to_Split_Press_Esc_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent_ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Change_Colour() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Delete_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Export_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_to_toggle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_detonator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_explosive() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedObject() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedTransformation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectOneOrMoreRows() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_Backwards() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_screen_capture_of_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_To_Back() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor_Distance1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Separate_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sequence() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sequence_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19680), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
