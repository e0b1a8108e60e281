Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Cancelling_Operation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6672), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_an_empty_item_to_the_database() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6676), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_an_empty_item_to_the_database_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6680), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_duplicate_items() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6684), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_there_is_problem() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6688), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_to_null_project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6692), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_plane_to_the_project_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6696), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_global() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6700), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6704), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_the_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6708), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_add_the_slot_because_there_is_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6712), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Apply_Template() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6716), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_calculate_due_to_bad_mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6720), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_calculate_timing_chart_due_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6724), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_change_the_lock_state_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6728), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Create_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6732), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_create_new_cost_model_outside() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6736), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6740), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6744), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6748), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6752), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6756), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6760), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_charge_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6764), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_hole_because_it_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6768), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6772), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6776), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6780), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6784), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_delete_the_priming_point4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6788), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_draw_Alternate_Curve_values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6792), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_export_to_the_specified_path() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6796), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_extend_the_line_the_length_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6800), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_have_more_than_one_mapping_with() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6804), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_import_because_it_is_the_wrong() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6808), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_import_into_gallery() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6812), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_include_charge_diameters_with() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6816), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_open() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6820), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Open_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6824), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Open_Surpac_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6828), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_open_the_cost_model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6832), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Save_Ring_Set_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6836), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_settings_with_duplicate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6840), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_settings_with_duplicate1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6844), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Save_Surpac_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6848), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_the_project_insufficient_permissions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6852), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_save_the_Project_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6856), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_time_charge_that_contains_no() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6860), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_undo_the_action_the_plane_is_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6864), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_charges_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6868), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_charges_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6872), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_positions_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6876), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_burden_overlap_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6880), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6884), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6888), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6892), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6896), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6900), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6904), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6908), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6912), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6916), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_collar8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6920), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6924), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6928), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6932), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6936), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6940), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6944), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_diameter6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6948), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6952), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6956), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6960), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6964), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6968), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6972), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6976), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_length7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toe_because8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charge_toes_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_charges_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_collar_value_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_because_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_delay_number4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_detonator_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_explosive_because4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_breakthrough() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_breakthrough1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7112), bzz)
            End Get
        End Property
    End Class
End Namespace
