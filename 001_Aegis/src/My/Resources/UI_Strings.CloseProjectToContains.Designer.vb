Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Close_Project_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_Report_Editor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_the_report_editor_If_there_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_Wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Closed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Closing_Report_Editor_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ClosingTheConnectionDiagnosisFormBeforeYouHaveRenewedAtLeastADesignerLicenseWillCauseAegisToCloseWouldYouLikeToCloseAegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ClosingTheWizardWithoutObtainingAtleastABasicDesignerLicenseWillCauseAegisToGoIntoReadOnlyModeWouldYouLikeToProceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CMS_Repair_Tool() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Coeff_Variability() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_and_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_and_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Circles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing_Next() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_XYZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collection_Editor_Title() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_direction_indicator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_mast_representation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_placement_boundary_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_holes_intersecting_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_pivot_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_reference_line_projection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_slot_outline_projection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_font_used_to_display_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_font_used_to_display_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_table_grid_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_void_empty_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_uncharged_sections_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_uncharged_sections_of_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Colors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Columns() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ColumnSpecific() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comma_Separated_Values_csv_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comments1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Common_csv_dm_csv_dm_CSV_csv_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Common_dxf_dm_dxf_dm_DXF_dxf_dxf() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Company() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compare_Products_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compare_Survey_to_Plan() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparing_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_meshes_added_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_and_volumes_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_between_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_may_be_inaccurate_due_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Location() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Complete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compressibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computaion_Complete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compute_the_iso_value_that_minimizes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Best_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Break_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Coordinates() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Damage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Distance_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Fragmentation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_post_blast_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_post_blast_volumes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_pre_blast_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voids() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_voxel_rock_definition() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voxel_Rock_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voxels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Conditional_Visibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Conditional_Visibility_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Configure_Additional_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Connect() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectedToServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Connecting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectingToANewHostWillInvalidateAnyLicensesYouHaveCheckedOutWithTheCurrentServerYouWillNeedToObtainANewValidLicenseFromTheNewServerWouldYouLikeToProceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectRingOutlines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Consider_it_a_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Construct_Polyline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Consumable() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_and_ore_volumes_could_not_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_Mesh_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_volume_could_not_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ContactAegisSupport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contacts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8472), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
