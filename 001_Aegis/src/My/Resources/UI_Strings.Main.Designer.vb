Namespace My.Resources

    ' Strings of the main window and its galleries, under plain keys.
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Gallery_New_Item() As String
            Get
                Return ResourceManager.GetString("str_Gallery_New_Item", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Edit() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Edit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Copy() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Copy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Export() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Export", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Remove() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Remove", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Import() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Import", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Gallery_Remove_Question() As String
            Get
                Return ResourceManager.GetString("str_Gallery_Remove_Question", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Scenarios() As String
            Get
                Return ResourceManager.GetString("str_Import_Scenarios", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Read_Only_Mode() As String
            Get
                Return ResourceManager.GetString("str_Read_Only_Mode", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Open_in_read_only_mode_Any_changes_not() As String
            Get
                Return ResourceManager.GetString("str_Open_in_read_only_mode_Any_changes_not", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_On_Startup() As String
            Get
                Return ResourceManager.GetString("str_On_Startup", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_last_project_that_was_loaded() As String
            Get
                Return ResourceManager.GetString("str_The_last_project_that_was_loaded", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borrow_from_Designer() As String
            Get
                Return ResourceManager.GetString("str_Borrow_from_Designer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_this_to_borrow_the_desig() As String
            Get
                Return ResourceManager.GetString("str_Use_this_to_borrow_the_desig", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Title_Coord_SYS() As String
            Get
                Return ResourceManager.GetString("str_Export_Title_Coord_SYS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Description_Surpac() As String
            Get
                Return ResourceManager.GetString("str_File_Description_Surpac", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_All_files() As String
            Get
                Return ResourceManager.GetString("str_All_files", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CSV_files() As String
            Get
                Return ResourceManager.GetString("str_CSV_files", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CSV_files_CSV() As String
            Get
                Return ResourceManager.GetString("str_CSV_files_CSV", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CSV_files__0_() As String
            Get
                Return ResourceManager.GetString("str_CSV_files__0_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_files__0__1__2__3_() As String
            Get
                Return ResourceManager.GetString("str_Mesh_files__0__1__2__3_", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Image() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Image", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SPREADSHEET_FILE_FILTER() As String
            Get
                Return ResourceManager.GetString("SPREADSHEET_FILE_FILTER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_operation_could_not_complete_0() As String
            Get
                Return ResourceManager.GetString("str_The_operation_could_not_complete_0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Validating_license() As String
            Get
                Return ResourceManager.GetString("str_Validating_license", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Disabling_all_Aegis_components_by_default() As String
            Get
                Return ResourceManager.GetString("str_Disabling_all_Aegis_components_by_default", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Confirming_user_has_valid_license_for_Aegis() As String
            Get
                Return ResourceManager.GetString("str_Confirming_user_has_valid_license_for_Aegis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_is_run_and_ready_to_use() As String
            Get
                Return ResourceManager.GetString("str_Aegis_is_run_and_ready_to_use", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Client_refreshing_license() As String
            Get
                Return ResourceManager.GetString("str_Client_refreshing_license", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updating_the_license_file_stored_on_disk() As String
            Get
                Return ResourceManager.GetString("str_Updating_the_license_file_stored_on_disk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updating_user_license_file_on_disk() As String
            Get
                Return ResourceManager.GetString("str_Updating_user_license_file_on_disk", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Setting_automatic_renewal_date_in_the_future() As String
            Get
                Return ResourceManager.GetString("str_Setting_automatic_renewal_date_in_the_future", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Client_has_successfully_refreshed_the_license_from_the_server() As String
            Get
                Return ResourceManager.GetString("str_Client_has_successfully_refreshed_the_license_from_the_server", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_Ring_Pivot_To_Pictogram_Dump() As String
            Get
                Return ResourceManager.GetString("str_Distance_Ring_Pivot_To_Pictogram_Dump", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Transform_Title() As String
            Get
                Return ResourceManager.GetString("str_Transform_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dialog_OK() As String
            Get
                Return ResourceManager.GetString("str_Dialog_OK", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dialog_Cancel() As String
            Get
                Return ResourceManager.GetString("str_Dialog_Cancel", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Ring_Set_Title() As String
            Get
                Return ResourceManager.GetString("str_Move_Ring_Set_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Ring_Set_To() As String
            Get
                Return ResourceManager.GetString("str_Move_Ring_Set_To", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Move_Ring_Set_No_Scenario() As String
            Get
                Return ResourceManager.GetString("str_Move_Ring_Set_No_Scenario", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Properties_Title() As String
            Get
                Return ResourceManager.GetString("str_Blast_Properties_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Title() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Name() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Left() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Left", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Right() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Right", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Default_Name() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Default_Name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Name_Needed() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Name_Needed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Create_Comparison_Blasts_Needed() As String
            Get
                Return ResourceManager.GetString("str_Create_Comparison_Blasts_Needed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Calculate() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Calculate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Staggered() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Staggered", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Break_Radius() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Break_Radius", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Spacing() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Spacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Burden() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Burden", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Spacing_Overlap() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Spacing_Overlap", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Overlap_Burden_Overlap() As String
            Get
                Return ResourceManager.GetString("str_Overlap_Burden_Overlap", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Workbook_Title() As String
            Get
                Return ResourceManager.GetString("str_Break_Workbook_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Workbook_Start() As String
            Get
                Return ResourceManager.GetString("str_Break_Workbook_Start", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_Title() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_Title", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_Polyline() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_Polyline", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_Drift() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_Drift", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_Distance() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_Distance", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_None() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_None", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Floor_Line_Name() As String
            Get
                Return ResourceManager.GetString("str_Drift_Floor_Line_Name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Copy() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Copy", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Update() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Update", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Delete() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Delete", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Toe() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Toe", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Length() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Diameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Explosive() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Explosive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Explosive_ID() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Explosive_ID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Blast() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_View() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_View", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Order() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Order", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Hole() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Slot() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Slot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Grid_Charge() As String
            Get
                Return ResourceManager.GetString("str_Charge_Grid_Charge", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
