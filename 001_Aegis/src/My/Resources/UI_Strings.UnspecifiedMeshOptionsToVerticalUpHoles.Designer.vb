Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Unspecified_Mesh_Options() As String
            Get
                Return ResourceManager.GetString("str_Unspecified_Mesh_Options", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unsupported_version() As String
            Get
                Return ResourceManager.GetString("str_Unsupported_version", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Unsupported_version_message() As String
            Get
                Return ResourceManager.GetString("str_Unsupported_version_message", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UP_HOLES() As String
            Get
                Return ResourceManager.GetString("str_UP_HOLES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update() As String
            Get
                Return ResourceManager.GetString("str_Update", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Charge_Collar() As String
            Get
                Return ResourceManager.GetString("str_Update_Charge_Collar", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Charge_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Update_Charge_Diameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Charge_Explosive() As String
            Get
                Return ResourceManager.GetString("str_Update_Charge_Explosive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Charge_Length() As String
            Get
                Return ResourceManager.GetString("str_Update_Charge_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Charge_Toe() As String
            Get
                Return ResourceManager.GetString("str_Update_Charge_Toe", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Breakthrough() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Breakthrough", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Collar_Offset() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Collar_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Collar_Spacing_Next() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Collar_Spacing_Next", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Collar_Spacing_Previous() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Collar_Spacing_Previous", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Comment() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Comment", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Diameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Horizontal_Pivot_Offset() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Horizontal_Pivot_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_ID() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_ID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Length() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Rotation() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Rotation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Tilt() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Tilt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Toe_Offset() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Toe_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Toe_Spacing_Next() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Toe_Spacing_Next", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Hole_Toe_Spacing_Previous() As String
            Get
                Return ResourceManager.GetString("str_Update_Hole_Toe_Spacing_Previous", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Priming_Point_Delay() As String
            Get
                Return ResourceManager.GetString("str_Update_Priming_Point_Delay", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Priming_Point_Delay_Number() As String
            Get
                Return ResourceManager.GetString("str_Update_Priming_Point_Delay_Number", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Priming_Point_Detonator() As String
            Get
                Return ResourceManager.GetString("str_Update_Priming_Point_Detonator", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Priming_Point_Position() As String
            Get
                Return ResourceManager.GetString("str_Update_Priming_Point_Position", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Priming_Point_Primer() As String
            Get
                Return ResourceManager.GetString("str_Update_Priming_Point_Primer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Scenario_Properties() As String
            Get
                Return ResourceManager.GetString("str_Update_Scenario_Properties", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Slot_Horizontal_Pivot_Offset() As String
            Get
                Return ResourceManager.GetString("str_Update_Slot_Horizontal_Pivot_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Update_Slot_Rotation() As String
            Get
                Return ResourceManager.GetString("str_Update_Slot_Rotation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UpdateChargeBlast() As String
            Get
                Return ResourceManager.GetString("str_UpdateChargeBlast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updated() As String
            Get
                Return ResourceManager.GetString("str_Updated", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updated_the_color_of_the_dimension() As String
            Get
                Return ResourceManager.GetString("str_Updated_the_color_of_the_dimension", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updated_the_font_of_the_dimension() As String
            Get
                Return ResourceManager.GetString("str_Updated_the_font_of_the_dimension", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updated_the_size_of_the_endcap_arrows() As String
            Get
                Return ResourceManager.GetString("str_Updated_the_size_of_the_endcap_arrows", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Updating_Comparison() As String
            Get
                Return ResourceManager.GetString("str_Updating_Comparison", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upload() As String
            Get
                Return ResourceManager.GetString("str_Upload", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upload_process_completed() As String
            Get
                Return ResourceManager.GetString("str_Upload_process_completed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upload_process_was_stopped() As String
            Get
                Return ResourceManager.GetString("str_Upload_process_was_stopped", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upload_Stope_To_Lansaren() As String
            Get
                Return ResourceManager.GetString("str_Upload_Stope_To_Lansaren", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Uploading_image_for_ring_Id() As String
            Get
                Return ResourceManager.GetString("str_Uploading_image_for_ring_Id", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Upper_Bound() As String
            Get
                Return ResourceManager.GetString("str_Upper_Bound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UpperBound() As String
            Get
                Return ResourceManager.GetString("str_UpperBound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_USB_dongle_was_found_but_it_doesn() As String
            Get
                Return ResourceManager.GetString("str_USB_dongle_was_found_but_it_doesn", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_USB_dongle_was_found_but_it_is_not_the() As String
            Get
                Return ResourceManager.GetString("str_USB_dongle_was_found_but_it_is_not_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_advanced_isosurface_generation() As String
            Get
                Return ResourceManager.GetString("str_Use_advanced_isosurface_generation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Drilling_Zone_as_Void() As String
            Get
                Return ResourceManager.GetString("str_Use_Drilling_Zone_as_Void", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Explosive_Color_for_Hole_Cells() As String
            Get
                Return ResourceManager.GetString("str_Use_Explosive_Color_for_Hole_Cells", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Explosive_Coloring_on_Holes() As String
            Get
                Return ResourceManager.GetString("str_Use_Explosive_Coloring_on_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Fixed_Ring_Marker_Lengths() As String
            Get
                Return ResourceManager.GetString("str_Use_Fixed_Ring_Marker_Lengths", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Fixed_Ring_Marker_Width() As String
            Get
                Return ResourceManager.GetString("str_Use_Fixed_Ring_Marker_Width", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Large_Icons() As String
            Get
                Return ResourceManager.GetString("str_Use_Large_Icons", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Mesh_Color() As String
            Get
                Return ResourceManager.GetString("str_Use_Mesh_Color", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Mesh_Report_Style() As String
            Get
                Return ResourceManager.GetString("str_Use_Mesh_Report_Style", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Numeric_Automatic_Pivot_Names() As String
            Get
                Return ResourceManager.GetString("str_Use_Numeric_Automatic_Pivot_Names", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Path_Report_Style() As String
            Get
                Return ResourceManager.GetString("str_Use_Path_Report_Style", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_Row_Range() As String
            Get
                Return ResourceManager.GetString("str_Use_Row_Range", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_True_Burden_Distance() As String
            Get
                Return ResourceManager.GetString("str_Use_True_Burden_Distance", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Use_True_Offset() As String
            Get
                Return ResourceManager.GetString("str_Use_True_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_User_Comment() As String
            Get
                Return ResourceManager.GetString("str_User_Comment", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Uses_the_color_of_the_explosive_for() As String
            Get
                Return ResourceManager.GetString("str_Uses_the_color_of_the_explosive_for", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Uses_the_Report_Styles_to_draw_the() As String
            Get
                Return ResourceManager.GetString("str_Uses_the_Report_Styles_to_draw_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Using_locks_from_license_file() As String
            Get
                Return ResourceManager.GetString("str_Using_locks_from_license_file", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UsingClientServerLicense() As String
            Get
                Return ResourceManager.GetString("str_UsingClientServerLicense", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Valid_License_Detected() As String
            Get
                Return ResourceManager.GetString("str_Valid_License_Detected", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_valid_USB_license_dongle_could_not_be() As String
            Get
                Return ResourceManager.GetString("str_valid_USB_license_dongle_could_not_be", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value() As String
            Get
                Return ResourceManager.GetString("str_Value", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_by_Size_Range() As String
            Get
                Return ResourceManager.GetString("str_Value_by_Size_Range", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_has_to_be_greater_than() As String
            Get
                Return ResourceManager.GetString("str_Value_has_to_be_greater_than", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_and() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_and", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_and1() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_and1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_and2() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_and2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_cal_and_cal() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_cal_and_cal", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_cc_and_cc() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_cc_and_cc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_between_mm_and_mm() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_between_mm_and_mm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value_should_be_greater_than() As String
            Get
                Return ResourceManager.GetString("str_Value_should_be_greater_than", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value1() As String
            Get
                Return ResourceManager.GetString("str_Value1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value2() As String
            Get
                Return ResourceManager.GetString("str_Value2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value3() As String
            Get
                Return ResourceManager.GetString("str_Value3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Value4() As String
            Get
                Return ResourceManager.GetString("str_Value4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Values() As String
            Get
                Return ResourceManager.GetString("str_Values", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Values1() As String
            Get
                Return ResourceManager.GetString("str_Values1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Values2() As String
            Get
                Return ResourceManager.GetString("str_Values2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_variable_already_exists() As String
            Get
                Return ResourceManager.GetString("str_variable_already_exists", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_variable_cannot_have_empty_name() As String
            Get
                Return ResourceManager.GetString("str_variable_cannot_have_empty_name", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_variable_contains_invalid_characters() As String
            Get
                Return ResourceManager.GetString("str_variable_contains_invalid_characters", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Variables_with_empty_names_are_not() As String
            Get
                Return ResourceManager.GetString("str_Variables_with_empty_names_are_not", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Variance() As String
            Get
                Return ResourceManager.GetString("str_Variance", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Various_Properties_associated_with() As String
            Get
                Return ResourceManager.GetString("str_Various_Properties_associated_with", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Various_Properties_associated_with1() As String
            Get
                Return ResourceManager.GetString("str_Various_Properties_associated_with1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_VD_Curve() As String
            Get
                Return ResourceManager.GetString("str_VD_Curve", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity() As String
            Get
                Return ResourceManager.GetString("str_Velocity", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity_of_Detonation() As String
            Get
                Return ResourceManager.GetString("str_Velocity_of_Detonation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity_of_Detonation_Curve() As String
            Get
                Return ResourceManager.GetString("str_Velocity_of_Detonation_Curve", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity_of_Detonation_VS_Charge() As String
            Get
                Return ResourceManager.GetString("str_Velocity_of_Detonation_VS_Charge", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity_of_Detonation1() As String
            Get
                Return ResourceManager.GetString("str_Velocity_of_Detonation1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Velocity_Parameter() As String
            Get
                Return ResourceManager.GetString("str_Velocity_Parameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Version() As String
            Get
                Return ResourceManager.GetString("str_Version", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_version_label() As String
            Get
                Return ResourceManager.GetString("str_version_label", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_version1() As String
            Get
                Return ResourceManager.GetString("str_version1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Version2() As String
            Get
                Return ResourceManager.GetString("str_Version2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Version3() As String
            Get
                Return ResourceManager.GetString("str_Version3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertex_Value() As String
            Get
                Return ResourceManager.GetString("str_Vertex_Value", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertex_Value1() As String
            Get
                Return ResourceManager.GetString("str_Vertex_Value1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical() As String
            Get
                Return ResourceManager.GetString("str_Vertical", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Alignment() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Alignment", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Collar_Offset() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Collar_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Column_Length() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Column_Length", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Down_Holes() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Down_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Pivot_Offset() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Pivot_Offset", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Resolution() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Resolution", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Text() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Text", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Up_And_Down_Holes() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Up_And_Down_Holes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Vertical_Up_Holes() As String
            Get
                Return ResourceManager.GetString("str_Vertical_Up_Holes", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
