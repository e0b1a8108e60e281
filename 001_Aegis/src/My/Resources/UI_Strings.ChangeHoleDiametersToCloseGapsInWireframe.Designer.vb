Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Change_Hole_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_how_Aegis_measures_the_burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Loading_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_minimum_charge_length_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Primer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Priming_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Scale_Alt_Middle_Scroll() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_appearance_of_the_planned() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_center_coordinate_of_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_color_of_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_position_of_the_compass_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_scale_of_the_CAD_View_Item_up() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to10() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_the_window_configuration_to9() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_various_configuration() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Wireframe_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_won_take_effect_until_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ChangeBlastColor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ChangeBlastName() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ChangeBlastVisibility() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Changes_have_been_made_Do_you_want_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Changes_Made() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Changes_Saved() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Changes_to_the_priming_rules_that_have() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Changing_the_input_type_will_erase_all() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Diameter_Below_Critical() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CHARGE_ENERGY() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_length_cannot_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Select() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Total_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Weight1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge_Weight2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CHARGE_WEIGHT3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charge4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_charge5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ChargeCannotBeAddedNoHoleIsSelected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charged() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_charges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charges_Number_of_Rings_Ahead() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charges_Number_of_Rings_Behind() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charges_Rings_Ahead_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charges_Rings_Behind_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_charges1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Charges2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_chart() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Chart_Fill_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_All_After_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_All_Before_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_All_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_all_rings_after_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_all_rings_before_and_including() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_Every_Other_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Check_Selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Checked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Checked_rings_will_be_unchecked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Checking_for_Vulcan_API_Access() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Checking_for_Vulcan_API_Access1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Checking_License_Status() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckingForRemoteServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckingInstalledCertificates() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckingOutLicenses() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckingRegistrationStatus() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckoutSuccess() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Choose_Line_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Choose_Plane_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Choose_points_to_Define_Vertical() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Choose_Points_to_Define_Vertical1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Choose_Reference_Line_Elevation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Chunk_Formation_Zone() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Circles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clean_Up_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clean_up_selected_meshes_by_removing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cleaning_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear_All() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear_checked_rings_The_rings_to_apply() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear_Markers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear_previous_project_settings_This() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clear_the_contents_of_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_Mesh_to_display_properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_Mesh_to_Toggle_Transparency() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_on_the_saved_viewport() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Add_Polyline_Right_Click_When() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Add_Reference_Line_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Add_Reference_Line_Start_then() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Add_Target_Line_Right_Click() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Define_Boundary_Right_Click() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_to_Define_Boundary_Right_Click1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_Twice_to_Define_Rectangle_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clicked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clone() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Clone_Active_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Close_Gaps_in_Wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8008), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
