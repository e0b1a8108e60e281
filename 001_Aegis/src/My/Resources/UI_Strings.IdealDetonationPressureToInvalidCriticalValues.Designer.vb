Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Ideal_Detonation_Pressure() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_Detonation_Velocity() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_Diameter() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_Velocity() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_VOD() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Identifier() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_If_the_ring_view_report_item_has_its() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_If_true_will_generate_numeric_names() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ignore() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ignore_Contact() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ignore_Drill_Region_for_Slot() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Image() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Image_for_ring_number_uploaded() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Image_Item() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Image1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Impedance() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imperial() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_imperial1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imperial2() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Aegis_Data_Files() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_an_angular_convention_that_is() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Angular_Convention() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Angular_Convention_File() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_any_number_of_data_items_from() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Block_Model() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_block_model_into_the_project() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Cost_Models() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Date() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Drill() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_drill_from_file_stored_on_disk() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Entities() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Holes_and_Rings() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Report() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Rings_from_File() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_import_scenarios_from_other() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Sizes_and_Values() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Sizes_and_Values_data() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Slot_From_File() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Surveyed_Hole_information() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Surveyed_Holes() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Wipfrag_Data() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Wipfrag_Data_File() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Wireframes() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_wireframes_from_files_stored() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import_Workbook_From_File() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Import1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imported() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imported_By() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imported_On() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_imported_reference_line() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Imported_Stope() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ImportPoints() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_in() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_In_Blast() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_In_blast1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_In_order_to_create_stope_ring_set_the() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_In_the_plan_view_ring_view_and_long() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_In_the_plan_view_ring_view_and_long1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Inaccurate_Isosurfaces() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Incentive() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Include() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Incorrect_Report_Type() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Increase_Decimals() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Increase_the_number_of_decimals_to() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Index() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Infinity() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Information_Source() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Init_Error() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_InitializeColors() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Initializing_Licensing() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format10() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format2() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format3() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format4() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format5() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format6() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format7() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format8() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Input_string_was_not_in_correct_format9() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insert() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Inset() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Inset_is_Absolute() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Inside_hole() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insitu_Block_Size() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insitu_Compressive_Strength() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insitu_Compressive_Strength1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_InSitu_Compressive_Strength2() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insitu_Tensile_Strength() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Insitu_Tensile_Strength1() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_InSitu_Tensile_Strength2() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intercept() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intercept_value_cannot_be_less_than() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Interleave_Pages() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Internal_Border_Color() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Internal_Border_Line_Style() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Internal_Border_Line_Width() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Internal_Energy_VS_Charge_Diameter() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Internal_Surface_Area() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Host() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Host_Rock_Tonnage() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Host_Rock_Volume() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Host_Rock_Voxel_Count() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Ore() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Ore_Tonnage() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Ore_Volume() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Ore_Voxel_Count() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Tonnage() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Volume() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intersection_Voxel_Count() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Intrinsic_Detonation_Pressure() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Charge_Diameters_Found() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_Critical_or_Ideal_Values() As String
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(13608), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
