Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Delete_All_Holes1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Blast_s() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Blasts() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Charge() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Charges() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Comparisons() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Defaults() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Delete() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Field() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Hole() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Inputs() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Marker() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Meshes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Holes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Holes1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Rings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Paths() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Plane() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Planes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Polyline() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Primer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Priming_Point() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Reference_Line() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring_Set() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring_Set_Settings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Rings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Rows() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_selected_items() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_selected_rows() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Selected_Viewport() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Slot() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Slot_Deck() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_current_selection() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_currently_selected() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_field_from_the_active_blast() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_selected_row_in_the_table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_these_blasts() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_these_blasts1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Wireframe() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Wireframes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeletePoint() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeletePoints() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeleteReportS() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Collar() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Length() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Toe() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Demo() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Density() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Density_Of_The_Explosive() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_density1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deprecated_Blast_Form() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Depth() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Descending() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Description() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Description1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Design_Diameter() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_and_Analyzer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Basic() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break_Calculator() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break_Calculator1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Color() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_License_Locked() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DesignerAndAnalyzer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Desired_rotation_angle_of_the() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Desired_starting_angle_using_current() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Destination_Scenario() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detailed_Ring_Costs() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Details_of_the_the_key_request_have() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determine_explosive_values_for() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determines_how_far_along_the_holes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determines_where_on_the_hole_the_delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determining_License_Status() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure_Maximum_VOD() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure_Minimum_VOD() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Sensitivity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Velocity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Velocity_Vector() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_detonator() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_by_Delay1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Leg_Length() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Leg_Length_and_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_by_Leg_Length_and_Delay_Time() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Cost() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Count() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Count_Table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Data_File() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_ID() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Sensitivity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Table_by_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator2() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonators() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter_Data() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter_Table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter2() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter3() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameters() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Difference() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution_by_Volume() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_dilution_by_volume1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution_percent_and_volumes_may_be() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Font() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Item() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Line_Type() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Lines() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Offset_From_Reference() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionHolesWithDimensionSettings_Description() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9888), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
