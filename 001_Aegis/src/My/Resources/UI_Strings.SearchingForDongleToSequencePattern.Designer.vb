Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Searching_for_valid_dongle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_Vulcan_API() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_Networks() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SearchingForLocalServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Second_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Second_Rotation_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Filter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Filter_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Secondary_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_section() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Segment_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_a_new_Aegis_Root() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_a_new_Root_folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Aegis_License_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_charges_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_cost_model_to_apply_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_cost_model_to_apply_to_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Custom_Viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Datamine_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Directory() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Drilling_Volume_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Export_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Export_Folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_to_Import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_File_to_Import_Rings_From() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Folder_to_Export_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19352), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Folder_to_Save_Results() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19356), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Hatch_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19360), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19364), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_holes_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19368), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Host_Rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19372), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Exception_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19376), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_exception_File1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19380), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Project_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19384), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_calmeZo_Aegis_Project_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19388), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_License_File_to_Open() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19392), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Mesh_for_Best_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19396), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_mesh_to_close_any_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19400), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_mesh_to_close_any_holes_Hit_ESC() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19404), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19408), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_meshes_to_Clean_Right_Click() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19412), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Meshes_to_Merge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19416), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_number_of_wireframes_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19424), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Ore_Contact_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19428), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Path_to_Vulcan_install() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Priming_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_priming_points_for_editing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Rings_to_Evaluate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Slot_Deck() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_supported_mesh_file_to_be_added() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Surveyed_Holes_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_block_model_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_columns_to_display_by() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_diameter_of_the_hole_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19472), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_that_contians_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19476), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_all() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19480), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_all_dump() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19484), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19488), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19492), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_mines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19496), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the_rocks() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19500), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19504), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19508), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_folder_to_export_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19512), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_Folder_where_the_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19516), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_location_in_the_view_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19520), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_name_to_save_the_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19524), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_the_type_of_data_that_the_column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19528), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_two_meshes_to_merge_Hit_ESC_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19532), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_two_wireframes_to_merge_Press() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19536), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Unselect_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19540), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19544), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Void_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19548), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_whether_to_represent_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19552), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wipfrag_data_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19556), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wipfrag_data_file_to_import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19560), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframe_to_add_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19564), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframe_to_close_any_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19568), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframe_to_preform_CMS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19572), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframe_to_Split_Press_Esc_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19576), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19580), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent_ore() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19584), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_that_represent1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19588), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Change_Colour() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19592), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Delete_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19596), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_Wireframes_to_Export_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19600), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Select_wireframes_to_toggle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19604), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19608), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19612), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19616), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_detonator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19620), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_explosive() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19624), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Selected_rows_must_contain_the_same_primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19628), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedObject() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19632), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedTransformation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19636), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectOneOrMoreRows() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19640), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_Backwards() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19644), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_screen_capture_of_the_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19648), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19652), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Send_To_Back() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19656), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19660), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19664), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sensor_Distance1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19668), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Separate_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19672), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sequence() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19676), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sequence_Pattern() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(19680), bzz)
            End Get
        End Property
    End Class
End Namespace
