Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Hole_Azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Cells() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_charge_from_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collar_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collar_Pivot_Line_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collar_Pivot_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collar1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_hole_collars() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collars1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collection_Collection_Changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collection_Property_Changed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Collection_Property_Changed_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Comment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Costs_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Count1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Depth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Depth1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_diameter_cannot_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Diameter1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_ID1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Label_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Label_Font_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Layout_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Layout_View1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_and_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_and_Angle_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_and_Angle_Text_Alignment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_and_Angle_Text_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_length_cannot_be_greater_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_length_cannot_be_less_than_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_Rounding_Precision() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_Text_Alignment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Length_Text_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Line_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Listings_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Listings_Table1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Markers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Number1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_hole_pivots() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Select() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Toe_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_hole_toes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hole_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HoleCollarToReferenceLine() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HoleCollarToWalls() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_holes_charges_priming_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_in() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_in_match() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_Number_of_Rings_Ahead() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_Number_of_Rings_Behind() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_Rings_Ahead_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_Rings_Behind_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_Surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_With_Dimension_InnerAndOuter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_With_Dimension_InnerOnly() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_With_Dimension_Outer() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes_With_Dimensions() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_holes1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Holes2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horiz_Pivot_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Alignment() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Collar_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Collar_Offset_LR() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Pivot_Offset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(12996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Pivot_Offset_LR() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Pivot_Offset1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Horizontal_Resolution() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_host() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Distribution_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Rock_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host_Voxels() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Host1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_How_many_decimal_places_to_round_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_How_numeric_values_will_be_rounded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_How_the_text_is_aligned_relative_to_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_href_details_div() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_href_hide_details_div() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_href_link_files() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_href_more_details_div() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbola() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Energy_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Energy_Factor_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Powder_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Powder_Factor_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Hyperbolic_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Icons() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ID1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ID2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_and_critical_diameter_and() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_Bulk_Internal_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ideal_Charge_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(13140), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
