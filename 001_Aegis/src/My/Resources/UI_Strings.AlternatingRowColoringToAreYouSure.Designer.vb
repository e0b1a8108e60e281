Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Alternating_Row_Coloring_for_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_added_ring_is_no_longer_in_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_attenuation_curve_calculated_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_attenuation_curve_must_be_defined() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occured_trying_to_validate() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_Error_Occurred() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_computing_the_blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_during() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_Aegis_was() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_error_occurred_while_exploding_the7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_invalid_signature_has_been() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_offset_relative_to_the_long_section() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_adding() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while10() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while11() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while12() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while13() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while14() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while15() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while16() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while17() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while18() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while19() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while20() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while21() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_has_occurred_while9() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_occurred() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_occurred_while() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_An_unknown_error_occurred_while1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyze() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzer_License_Locked() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzer_Not_Detected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Blasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Contacts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Prior_Blast_Voids() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Prior_Blasts() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Void_Space() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Analyzing_Voids() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_And() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angle_Display() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angle_From_Horizontal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angle_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Angular_Convention_Files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AnItemWithTheSamePropertiesAlreadyExistsInTheDatabase() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Another_instance_of_Aegis_is_already() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_API_Initialized() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apparent_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apparent_Rotation1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Appearance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_appearance_description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Append_Column() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Append_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Append_Units_to_Label() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apperent_Rotation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Application() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Application_Closed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Application_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Application_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Application_Version() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Applied_license_to_the_dongle_Polling() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Automatic_Drilling_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_automatic_drilling_rules_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_automatic_explosive_rules_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_automatic_primer_rules_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_automatic_rules_to_the_slot_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Cost_Model() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Cost_Model_Disabled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Cost_Model1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Explosive_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Primer_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Priming_Rules_to_Selected_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Apply_Slot_Rules() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_approximation() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_add_ring_The() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_add_rings_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_cancel_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_cancel_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_cancel_the2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_close_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_close_the_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_close_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_all_of5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the_cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the10() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(5736), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
