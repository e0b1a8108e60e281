Imports System.Runtime.CompilerServices

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Status() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Charges_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Holes_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_No_Ring_Selected() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Primers_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Ring_Automatic_Slot_Manual() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Ring_Generated_Automatically() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Surveyed_Holes_Imported() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stemming_Cost() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stemming_Volume() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stiffness() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stop() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stop_Drilling_If_Outside_Stope_Limit() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Diameter_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Height() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_ID() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Layout_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Layout_Table1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Limit() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Limits() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outline() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outline_Mesh_Options() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outlines() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_uploaded() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Width() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stopping() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strength_Ratio() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strength_Variation() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_at_Free_Face() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_Distribution() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_Distribution_Chart() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strikeout() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_strings() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_reference_line() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_slot_holes_that_are_out_of() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_slot_holes_that_are_out_of1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Styles_for_the_drill_rig_outline() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Styles_used_to_draw_the_adjacent() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sub_Blocks() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sub_Level_Height() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Subsonic_Conditions() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Subtracting_Voids() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Success() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Summary() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Summary_of_Scenario_Costs() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supersonic_Conditions() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supplier() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supplier_Data_File() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Survey_Date() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Survey_Files() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Count() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Display_Settings() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Import() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Import_Error() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Information() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Line_Style() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Scale() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Dash() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Imported_Into() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Scale() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_used_to_calculate() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_holes1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Length() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Ring() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Ring_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Scenario() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed2() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed3() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed4() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SW() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Switch_Direction() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Comment() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Export_Error() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Header() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tables() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tag() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Target_Line() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_TARGET_LINE_ITEM() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Template_recovered() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Temporary() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Alignment() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_File_txt_txt() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Offset() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Override() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_That_name_already_exists() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_that_the_print_spooler_service_is() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_data_within_the() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_header_text() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_scale_ratio() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_table_vertically() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_attached_dongle_has_expired() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_azimuth_of_the_slot_being() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_azimuth_that_will_be_displayed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_background_color_of_the_table_even() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_background_color_of_the_various() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_blast_contains_delays_with() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_blast_contains_no_charges_Further() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Blast_Contains_Null_delays() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Block_Model_Contains_Child() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_bottom_color_of_the_graphs_that() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_burden_needs_to_be_defined() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_the_Calcaulated_intercept_value() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21528), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
