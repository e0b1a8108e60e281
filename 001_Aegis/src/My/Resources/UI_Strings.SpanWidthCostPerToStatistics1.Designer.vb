Option Strict On
Option Explicit On


Namespace My.Resources
    
    Partial Public Class UI_Strings
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost_per() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20608), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost_per1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20612), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost_per2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20616), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost_per3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20620), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20624), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20628), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20632), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20636), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20640), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20644), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20648), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Density5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20652), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Energy() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20656), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Energy1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20660), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20664), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Length1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20668), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Length2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20672), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Length3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20676), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Linear() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20680), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Linear1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20684), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Linear2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20688), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20692), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20696), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20700), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20704), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20708), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20712), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20716), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Pressure7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20720), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20724), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20728), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20732), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20736), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20740), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Specific5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20744), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Time() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20748), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Time1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20752), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Value() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20756), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Value1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20760), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20764), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Velocity1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20768), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Velocity2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20772), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Velocity3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20776), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20780), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Volume1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20784), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Volume2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20788), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20792), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20796), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20800), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20804), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20808), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight5() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20812), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight6() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20816), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight7() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20820), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight8() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20824), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width_Weight9() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20828), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_span_span_width1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20832), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_Unit_span_span_width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20836), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_span_width_Unit_span_span_width1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20840), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Specific_Density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20844), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Specific_Slot_Index() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20848), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_SpecificIsovalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20852), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Specify_the_sequence_of_the_hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20856), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Specify_whether_or_not_the_surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20860), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Split_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20864), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Split_Mesh_Along_Ring_Planes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20868), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Split_Meshes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20872), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Split_selected_mesh_into_segments() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20876), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Split_Slot_Deck() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20880), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Splitting_on_ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20884), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Sqrt_Charge_Weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20888), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Sqrt_Charge_Weight1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20892), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Square_Root_of_the_Mass_of_Explosives() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20896), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Stack_Trace() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20900), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Stack_Trace1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20904), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Standard() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20908), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Standard_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20912), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20916), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_Arrow() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20920), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_Arrow_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20924), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_From_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20928), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20932), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_Hole_Angle_Degrees() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20936), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start_Row() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20940), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20944), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20948), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Start3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20952), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_StartDelay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20956), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_StartEndIpAddressInDifferentNetwork() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20960), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20964), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20968), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting_hole_cannot_be_found_in_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20972), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting_Hole_Rotation_Angle() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20976), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting_Reflection_Point() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20980), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Starting_ring_image_upload() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20984), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_StartIpAfterEndIp() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20988), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Stat() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20992), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(20996), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21000), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21004), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21008), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength_SD_from() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21012), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength_Use() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21016), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Compressive_Strength1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21020), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21024), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_Calculated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21028), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21032), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_PPV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21036), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_SD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21040), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_SD_from_Free() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21044), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Static_Tensile_Strength_Use() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21048), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Statistic() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21052), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Statistics() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21056), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Statistics1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(21060), resourceCulture)
            End Get
        End Property
        
    End Class
End Namespace
