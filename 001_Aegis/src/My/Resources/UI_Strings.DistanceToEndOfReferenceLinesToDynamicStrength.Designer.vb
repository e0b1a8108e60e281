Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_distance_to_end_of_reference_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10348), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_To_Next_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10352), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distance_To_Previous_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10356), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_distance_to_start_of_reference_lines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10360), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_distribute_primers_equally_with_charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10364), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distribution() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10368), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distribution1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10372), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Distributor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10376), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_Cost_Model_Datasheet() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10380), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_Estimated_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10384), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_Estimated_Break1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10388), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_span_width_Rows_span() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10392), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_span_width_Rows_span1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10396), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_span_width_Rows_span2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10400), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_span_width_Rows_span3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10404), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_Summary_of_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10408), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_The_total_cost_could() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10412), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valid_license_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10416), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10420), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10424), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10428), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10432), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10436), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10440), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10444), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10448), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10452), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_div_align_center_valign_middle_font9() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10456), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Division() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10460), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_want_to_copy_the_active_ring_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10464), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10468), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_all_of_the_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10472), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_Delete_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10476), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10480), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10484), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10488), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10492), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected_slot1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10496), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10500), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_delete_the_selected2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10504), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_exit_the_report_editor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10508), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_save_the_changes_made_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10512), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_save_the_changes_made_to1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10516), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_save_the_changes_made_to2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10520), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Do_you_wish_to_save_the_changes_made_to3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10524), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Docking_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10528), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DoesNotContain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10532), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DoesNotContain_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10536), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DoesNotEqual() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10540), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DoesNotEqual_Duplicate_1_() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10544), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dongle_Based_License_System() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10548), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dongle_Information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10552), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_dongle_was_found_but_it_doesn_contain() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10556), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10560), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dotted() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10564), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Double_click_to_add_screen_capture() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10568), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DOWN_HOLES() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10572), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drag_column_here_to_group_by_that() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10576), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Draw_line_around_the_holes_involved() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10580), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10584), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing_Origin() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10588), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10592), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10596), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing_Scale1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10600), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drawing_Scale2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10604), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10608), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Collection_Collection_Changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10612), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Collection_Property_Changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10616), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Collection_Property_Changed_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10620), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Property_Changed_from_sender() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10624), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Round() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10628), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Round_Collection_Collection() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10632), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Round_Collection_Property() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10636), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Round_Collection_Property1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10640), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Round_Property_Changed_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10644), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10648), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Walls() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10652), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drift_Wireframe_Approximation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10656), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10660), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10664), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DRILL_DIRECTION_ITEM() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10668), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Manufacturer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10672), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Mast_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10676), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10680), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10684), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10688), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Rig() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10692), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Rig_Data_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10696), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_rig_outline_color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10700), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Rig_Outline_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10704), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Setup_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10708), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill_Sweep_Indicator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10712), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drill1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10716), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilled_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10720), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10724), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10728), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling_Cost1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10732), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10736), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling_range_set_to_manual_Ring_must() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10740), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drilling_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10744), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Drop_Shadow() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10748), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dump() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10752), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dump_angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10756), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dump_Convention() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10760), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dump1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10764), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dump2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10768), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Duplicate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10772), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Duplicate_bit_diameters_are_not() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10776), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Duplicate_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10780), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_duplicate_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10784), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10788), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10792), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10796), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10800), UI_Strings.resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dynamic_Compressive_Strength_SD_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(10804), UI_Strings.resourceCulture)
            End Get
        End Property
    End Class
End Namespace
