Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Critical_Detonation_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Diameter_Critical_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Diameter_is_required_for_the() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Diameter_must_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Diameter_VOD() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Velocity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Critical_Velocity_must_be_less_than() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Extent() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Extent_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Extent_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Zone_Fines() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Zone_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(8996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Crush_Zone_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CSB_TSB_Ratio() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Culture_Information() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Culture_Settings_UI_Culture_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cummulative_Passing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cumulative() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cumulative_Passing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_current() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Current1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Curve_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Curve_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CUSTOM_ALL_CAPS() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_custom_azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Cost_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Create_Ringset_Settings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Formula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Lock_ENABLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Scaled_Distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CUSTOM_START_END_ITEM() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Units() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Values() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_View() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Custom_Views_require_unique_names() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CustomFormula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cut() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cut_Area() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Cut_Ctrl() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Daily() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dash() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dash_Dot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dash_Dot_Dot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dash_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dashed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dashes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Data_Legend() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Data_Points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Data_Points_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Data_Source() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Database_doesn_exist_Using_empty() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_File_DXF() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_File_Surpac_DXF() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_File_Surpac_DXF_CSV() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_Files_dm_dm_DXF_dxf_dxf_Object() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_files_must_have_dm_extension() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Datamine_Licensing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DataminePointsFileDmDm() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date_Created() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date_Modified() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date_Surveyed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date_Updated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date_UTC() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Date1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_day() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_days() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Days_Left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DBAdmin_Database_Changes_Detected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Debug() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Decay_Factor_Component() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Decay_Factor_Poissons_Ratio_Index() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Decimals() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_deck() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deck_From() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deck_Is_Not_Large_Enough() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deck_To() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deck1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_deck2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Deck3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_decks() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DECOUPLED() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Decrease_Decimals() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Decrease_the_number_of_decimals_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Default() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Default_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Default_Size() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Default1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Define_Inputs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Font_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Groupings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Number() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Number_and_Timing() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Number1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Number2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Time() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Time_ms() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Time1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Timing_Font_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Timing_Text_Font() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Timing_Text_Offset_from_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Timing_Text_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay_Timings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delay2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Active_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Active_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_Active_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Delete_All_Holes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(9416), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
