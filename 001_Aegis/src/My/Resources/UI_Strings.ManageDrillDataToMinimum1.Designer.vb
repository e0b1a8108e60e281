Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Manage_Drill_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Explosive_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Mine_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Primer_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Rock_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Supplier_Specific_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manual_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manual_Check_In() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manual_Drilling_Range() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manual_Import() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manufacturer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Marker() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Marker_Legend() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mass_of_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mass_of_Explosives_Used() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mast_Pivot_Offset_Too_Large() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Match() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Max() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Max_Delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Max_Sweep_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Max1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_max2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_max3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_max4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Max5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Break_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Charge_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Extent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Extent_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Manufactured_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Radial_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum_Storage_Temperature() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Maximum3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_May_contain_an_invalid_matched() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_May_contain_incorrect_and_un_matched() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_May_contain_incorrect_surveyed_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mean() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mean_Std_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Measure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Measure_the_distance_between_two() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Measurement() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Measurement_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MEDIUM_ALL_CAPS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MEDIUM_HIGH_ALL_CAPS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MEDIUM_LOW_ALL_CAPS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Merge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Merge1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MergeBlasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Merged() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MergeRings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MergingRingsWillInvalidateReportsAppliedToTheRingSet() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Approximation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_mesh_approximation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Block_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Checked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Field_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Intersection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_may_not_be_visible_in_the_reports() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_mesh_of_that_name_already_exists() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_of_that_Name_Already_Exists1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Processed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_the_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_the_field_at_specific_isovalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mesh1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshes_Added_to_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshes_may_not_be_visible_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshing_Isosurface() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Message() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Message1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Metric() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_metric1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Metric2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mid_Range_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Middle_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_middle_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_middle_of_ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Min() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Min_Break_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Min_Sweep_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Min1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_min2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_min3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_min4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Min5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mine() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mine_Data_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Mine_ID() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelneVia_License_Information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelneVia_Licensing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Break_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Break_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Cell_Height() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Cell_Width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Charge_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_minimum_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Extent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Extent_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(14996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Hole_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Manufactured_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum_Storage_Temperature() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Minimum1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(15020), resourceCulture)
            End Get
        End Property

    End Class

End Namespace
