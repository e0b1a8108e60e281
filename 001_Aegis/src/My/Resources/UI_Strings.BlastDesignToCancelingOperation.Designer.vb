Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Blast_Design() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_blast_detonator_table_blank() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Detonator_Table_by_Leg_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Detonator_Table_By_Leg_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_blast_detonator_table_count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_blast_detonator_table_delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_dilution_meshes_added_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_does_not_contain_distribution() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Error() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_host_rock_distribution_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Manager() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_ore_distribution_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Plan_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Primer_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_blast_primer_table_primername() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Product_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Properties_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Summary_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_total_distribution_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BlastConflict() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Display_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Evaluation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Evaluation_Results() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Evaluation_Results_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Field() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Block_Model_Locked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bold() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Border() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Border_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Border_Width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borders() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole_Depth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole_Wall() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole_Wall_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole_Wall_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Borehole_Wall_Stress() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bottom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bottom_center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bottom_left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_bottom_of_reference_line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bottom_right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Boundary_Self_Intersects_Try_Again() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Cavity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Mesh_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_mesh_has_not_been_generated_for() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Mesh_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Mesh_Options() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Overlap() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Overlap_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Overlap_Spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Radius1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Rate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_through() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Volume_for_Charge_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Volume_for_Hole_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Workbook() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Break_Workbook_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Breakout_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Breakthrough() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Breakthrough_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Breakthrough_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bring_Forward() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bring_To_Front() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Brown() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Browse_to_the_output_folder() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Browse1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BT() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BT_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Build_Expansion_Expression() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Built_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Internal_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Internal_Energy_Maximum_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Internal_Energy_Minimum_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Modulus() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Operation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Priming() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bulk_Product() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden_Circles() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden_distance_cannot_be_negative() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_burden_distance_option() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden_Overlap() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Burden1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Button() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_By_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_By_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_By_how_many_would_you_like_to_extend_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CAD_Image() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SYNOLOR_License_Information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SYNOLOR_Licensing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SYNOLOR_Licensing_Exception() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculate_the_Beta_value_required_by() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculate_the_rock_properties_based() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculate_the_rock_properties_based1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated_Break_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated_Scaled_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated_Scenario_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated_value_depends_on_starting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Calculated_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cancel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Canceling() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Canceling_Operation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6668), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
