Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Close_Project_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_Report_Editor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_the_report_editor_If_there_are() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_Wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Closed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Closing_Report_Editor_Save_Changes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ClosingTheConnectionDiagnosisFormBeforeYouHaveRenewedAtLeastADesignerLicenseWillCauseAegisToCloseWouldYouLikeToCloseAegis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ClosingTheWizardWithoutObtainingAtleastABasicDesignerLicenseWillCauseAegisToGoIntoReadOnlyModeWouldYouLikeToProceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_CMS_Repair_Tool() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Coeff_Variability() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_and_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_and_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Circles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing_Next() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_Spacing_Previous() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar_XYZ() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collar7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Collection_Editor_Title() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_direction_indicator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_mast_representation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_drill_placement_boundary_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_holes_intersecting_view() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_pivot_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_reference_line_projection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_slot_outline_projection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_font_used_to_display_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_font_used_to_display_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_table_grid_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_the_void_empty_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_uncharged_sections_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_of_uncharged_sections_of_drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Color_representing_rings_that_have2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Colors() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Column_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Columns() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ColumnSpecific() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comma_Separated_Values_csv_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comments1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Common_csv_dm_csv_dm_CSV_csv_csv() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Common_dxf_dm_dxf_dm_DXF_dxf_dxf() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Company() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compare_Products_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compare_Survey_to_Plan() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparing_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_meshes_added_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_and_volumes_may_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_between_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparisons_may_be_inaccurate_due_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Location() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compass_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Complete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compressibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computaion_Complete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Compute_the_iso_value_that_minimizes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Best_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Break_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Coordinates() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Damage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8352), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Distance_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8356), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8360), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Fragmentation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8364), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_post_blast_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8368), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_post_blast_volumes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8372), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_pre_blast_volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8376), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voids() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8380), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Volumes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8384), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_voxel_rock_definition() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8388), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voxel_Rock_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8392), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Computing_Voxels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8396), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Conditional_Visibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8400), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Conditional_Visibility_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8404), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Configure_Additional_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8408), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Connect() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8412), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectedToServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8416), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Connecting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectingToANewHostWillInvalidateAnyLicensesYouHaveCheckedOutWithTheCurrentServerYouWillNeedToObtainANewValidLicenseFromTheNewServerWouldYouLikeToProceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8424), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ConnectRingOutlines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8428), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Consider_it_a_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Construct_Polyline() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Consumable() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_and_ore_volumes_could_not_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_Mesh_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact_volume_could_not_be() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contact1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_ContactAegisSupport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contacts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Contains() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8472), bzz)
            End Get
        End Property
    End Class
End Namespace
