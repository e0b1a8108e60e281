Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Delete_All_Holes1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Blast_s() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9424), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Blasts() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9428), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Charge() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Charges() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Comparisons() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Defaults() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Delete() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Field() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Hole() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Inputs() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Marker() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Meshes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Holes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9472), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Holes1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9476), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Multiple_Rings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9480), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Paths() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9484), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Plane() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9488), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Planes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9492), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Polyline() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9496), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Primer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9500), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Priming_Point() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9504), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Reference_Line() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9508), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9512), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring_Set() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9516), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Ring_Set_Settings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9520), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Rings() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9524), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Rows() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9528), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_selected_items() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9532), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_selected_rows() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9536), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Selected_Viewport() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9540), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Slot() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9544), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Slot_Deck() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9548), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_current_selection() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9552), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_currently_selected() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9556), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_field_from_the_active_blast() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9560), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_the_selected_row_in_the_table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9564), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_these_blasts() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9568), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_these_blasts1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9572), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Wireframe() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9576), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Wireframes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9580), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9584), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeletePoint() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9588), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeletePoints() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9592), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DeleteReportS() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9596), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9600), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Collar() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9604), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Length() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9608), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delta_Toe() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9612), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Demo() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9616), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Density() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9620), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Density_Of_The_Explosive() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9624), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_density1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9628), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deprecated_Blast_Form() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9632), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Depth() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9636), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Descending() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9640), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Description() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9644), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Description1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9648), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Design_Diameter() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9652), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9656), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_and_Analyzer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9660), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Basic() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9664), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9668), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break_Calculator() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9672), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Break_Calculator1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9676), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_Color() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9680), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Designer_License_Locked() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9684), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DesignerAndAnalyzer() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9688), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Desired_rotation_angle_of_the() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9692), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Desired_starting_angle_using_current() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9696), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Destination_Scenario() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9700), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detailed_Ring_Costs() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9704), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Details_of_the_the_key_request_have() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9708), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determine_explosive_values_for() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9712), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determines_how_far_along_the_holes() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9716), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determines_where_on_the_hole_the_delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9720), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Determining_License_Status() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9724), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9728), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure_Maximum_VOD() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9732), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Pressure_Minimum_VOD() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9736), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Sensitivity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9740), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Velocity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9744), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonation_Velocity_Vector() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9748), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_detonator() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9752), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9756), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_by_Delay1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9760), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Leg_Length() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9764), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_By_Leg_Length_and_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9768), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_by_Leg_Length_and_Delay_Time() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9772), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Cost() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9776), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Count() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9780), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Count_Table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9784), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Data_File() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9788), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_ID() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9792), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Sensitivity() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9796), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator_Table_by_Delay() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9800), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9804), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonator2() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9808), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Detonators() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9812), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9816), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter_Data() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9820), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter_Table() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9824), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9828), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter2() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9832), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameter3() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9836), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Diameters() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9840), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Difference() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9844), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9848), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution_by_Volume() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9852), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_dilution_by_volume1() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9856), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dilution_percent_and_volumes_may_be() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9860), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9864), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Font() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9868), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Item() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9872), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Line_Type() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9876), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Lines() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9880), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dimension_Offset_From_Reference() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9884), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_DimensionHolesWithDimensionSettings_Description() As String
            Get
                Return ResourceManager.GetString( k.agb.awqd(9888), bzz)
            End Get
        End Property
    End Class
End Namespace
