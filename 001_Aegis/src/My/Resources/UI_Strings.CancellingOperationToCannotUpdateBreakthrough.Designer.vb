Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Cancelling_Operation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_an_empty_item_to_the_database() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_an_empty_item_to_the_database_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_duplicate_items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_there_is_problem() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_to_null_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_to_the_project_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_global() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_there_is_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Apply_Template() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_calculate_due_to_bad_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_calculate_timing_chart_due_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_change_the_lock_state_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Create_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_create_new_cost_model_outside() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_hole_because_it_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_draw_Alternate_Curve_values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_export_to_the_specified_path() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_extend_the_line_the_length_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_have_more_than_one_mapping_with() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_import_because_it_is_the_wrong() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_import_into_gallery() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_include_charge_diameters_with() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_open() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Open_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Open_Surpac_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_open_the_cost_model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Save_Ring_Set_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_settings_with_duplicate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_settings_with_duplicate1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Save_Surpac_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_the_project_insufficient_permissions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_the_Project_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_time_charge_that_contains_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_undo_the_action_the_plane_is_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_charges_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_charges_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_positions_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_burden_overlap_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toes_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_collar_value_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_breakthrough() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_breakthrough1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7112), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
