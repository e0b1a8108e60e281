Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the11() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the12() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the13() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the14() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the15() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the16() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the17() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the18() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the19() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the9() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_discard() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_discard_your() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_explode_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_remove_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_remove_the_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_replace_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_reset_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_restore_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_wish_to_delete_this() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_Bounded_by_Cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_bounded_by_the_cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_Drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_Loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_Cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_Cut_Drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_Cut_Loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_Cut_Unloaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_the_cut_that_is_drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_the_cut_that_is_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_of_the_cut_that_is_not_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area_Unloaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Area1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AreYouSureYouWantToDeleteAllThePointsInTheGroup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AreYouSureYouWantToDeleteTheSelectedPoint() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Arrange() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Arrow_Head_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Arrow_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Arrow_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ascending() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_Distribution() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_Muck_Pile_Distribution() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_Selected_Charges_to_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_Selected_Charges_to_Blast1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_to_New_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assign_to_Selected_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AssignChargesToNewBlast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Assing_muck_pile_fragmentation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Asymptotes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_At_Startup() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempt_to_close_any_gaps_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempt_to_close_any_holes_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempt_to_lock_an_Analyzer_license() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempt_to_merge_two_separate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempting_to_Lock_an_Analyzer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attempting_to_Lock_Designer_License() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_Chart() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_Curve() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_Data_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_Readings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Attenuation_Value_Readings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Autfits_the_font_and_padding() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Authenticated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Authenticating() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Auto() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Automatic_Center() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Automatically_Calculate_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Automatically_center_the_view_on_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Avg() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Axes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Axis() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Axis1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Axis2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Az() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Azimuth_Display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Azimuth_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Azimuth_Rotation_Angle_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Back() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Background() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Background_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Backup_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bar_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BasicDesigner() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Below_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Computed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Image() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Iso_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_to_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Best_Fit_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BestFitToWireframe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Beta() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bit_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bit_Diameters_Added() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Bits_Steel() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blank() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_All_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Costs_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Blast_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(6196), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
