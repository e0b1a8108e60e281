Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Export_Drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Drill_Rig_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Explosive_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Hole_Collars_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Hole_pivots_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Hole_Tables_and_Ring_View_Items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Hole_toes_and_collars_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Hole_Toes_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Laser_Lines_and_Ring_Markers_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_laser_lines_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Mine_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Primer_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Outline_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Outlines_for_all_Rings_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Plan_Markers_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Points_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Ring_Points_to_File1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Rock_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Sizes_and_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Sizes_and_Values_data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Stope_Data_to_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Supplier_As() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Table_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_the_angular_convention_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_the_current_input_and_output() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_the_currently_active_data_item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_the_selected_drill_to_file_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_to_an_IREDES_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_to_file() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_to_IREDES_Format() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Upload() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_Wireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export_wireframes_to_files_that_will() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Export1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExportAllChargesToAFile() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exported_by_Aegis_www_calmezo_ca() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exported_items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exported_Lines_from_Aegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Exported_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ExportWireframesToProject() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extend_Contract_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extend_Polyline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extend_to_Breakthrough() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extended_Hole_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extended_Ringset_Summary() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_External_hints() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extracting_ring_images_from_selected_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extrude() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extrude_Stope_Outline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extrude_wireframe_representing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extruded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Extruded_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_False() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Far() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Far_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fax() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Feet() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_field_fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(11996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Loading_Error_Could_Not_Load_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Location() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_name_already_exists() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_name_not_valid_please_remove() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Not_Found() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_path_does_not_exist() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_File_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filename() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filepath() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Files_Not_Created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fill_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fill_Opacity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_By_Hole_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Column_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Column_Description_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Operation_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Operation_Description_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Value_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Value_Description_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filtering() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filtering_Column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filtering_Column_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filtering_Columns() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filtering_Columns_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Final_Vertical_Column_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Finalizing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Find_in_External_Assembly() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fines_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_First() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_First_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_first_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_First_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_First_Rotation_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fit4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fixed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_fixed_pivot_offset_drill_region() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_fixed_pivot_offset_reference_point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fixed_Pivot_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fixed_Pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fixed_Ring_Marker_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Fixed_Ring_Marker_Width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_flat() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Flip_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12200), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
