Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_offset2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_offset3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_collar_spacing7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_comments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_diameter1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_diameter2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_diameter3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_length_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_length_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_length_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_length_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_name_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_rotation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_tilt_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_tilt_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_tilt_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_offset2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_offset3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_hole_toe_spacing7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_horizontal_pivot5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_because() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_because_it() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_because1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_because2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_because3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_position_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_primer_because_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_primer_because_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_primer_because_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_primer_because_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_primer_because_the4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_priming_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_priming_points_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Update_the_slot_because_it_is() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Update_the_slot_because_it_is1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_slot_because_it_is2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_slot_because_it_is3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Update_the_slot_because_there() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Update_the_slot_because_there1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_slot_because_there2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_slot_because_there3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_spacing_overlap_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_toe_value_on() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_update_the_toes_on_all_selected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_view_the_applied_costs_without() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_view_the_comparison_without_an() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cannot_Wireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddAChargeToTheHoleAtTheSelectedLocationBecauseItWouldOverlapWithAnotherChargeAlreadyInTheHole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseTheHoleIsNotAPartOfARing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseTheHoleIsNotAPartOfAStope() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseThereAreNoLoadingParametersSetForTheSelectedRing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseThereAreNoPrimingParametersSetForTheSelectedRing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseThereIsNoExplosiveDefinedForTheLoadingParametersOfTheSelectedRing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedHoleBecauseThereIsNoSelectedHole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotAddChargeToTheSelectedLocationBecauseTheResultingChargeIsSmallerThanTheMinimumChargeLength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CanNotConnectToTheLicenseServer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotPreformTheOperationBecauseTheBlastIsAlreadyAddedToTheScenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotPreformTheOperationBecauseThereIsNoScenarioSelected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CannotPreformTheOperationBecauseWeWereUnableToCreateANewBlast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Capital() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Categorized() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Category() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cavity_Mesh() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cavity_Voxels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_cc() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cell_Padding_Horizontal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cell_Padding_Vertical() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cells() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Center_about_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Center_Image_Around_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Centered() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Centers_the_image_around_the_center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CertificatesInstalled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Active_Blast_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_all_hole_diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Azimuth_Offset_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_cannot_be_made_because_at_least() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Detonator() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Drilling_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Explosive() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Explosive_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Explosive_Types() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Change_Hole_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(7548), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
