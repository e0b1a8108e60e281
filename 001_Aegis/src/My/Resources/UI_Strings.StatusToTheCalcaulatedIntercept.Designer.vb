Imports System.Runtime.CompilerServices

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Status() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Charges_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Holes_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_No_Ring_Selected() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Primers_Manually_Changed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Ring_Automatic_Slot_Manual() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Ring_Generated_Automatically() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Status_Surveyed_Holes_Imported() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stemming_Cost() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stemming_Volume() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stiffness() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stop() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stop_Drilling_If_Outside_Stope_Limit() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Diameter_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Height() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_ID() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Layout_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Layout_Table1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Limit() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Limits() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outline() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outline_Mesh_Options() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Outlines() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_uploaded() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope_Width() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stope1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stopping() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strength_Ratio() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strength_Variation() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_at_Free_Face() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_Distribution() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Stress_Distribution_Chart() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Strikeout() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_strings() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_reference_line() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_slot_holes_that_are_out_of() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Style_of_the_slot_holes_that_are_out_of1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Styles_for_the_drill_rig_outline() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Styles_used_to_draw_the_adjacent() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sub_Blocks() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Sub_Level_Height() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Subsonic_Conditions() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Subtracting_Voids() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Success() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Summary() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Summary_of_Scenario_Costs() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supersonic_Conditions() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supplier() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Supplier_Data_File() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Survey_Date() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Survey_Files() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Count() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Display_Settings() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Import() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Import_Error() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Information() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Line_Style() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Hole_Scale() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Dash() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Imported_Into() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_Scale() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Holes_used_to_calculate() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_holes1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Length() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Ring() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21352), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Ring_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21356), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed_Scenario() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21360), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21364), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed2() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21368), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed3() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21372), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Surveyed4() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21376), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SW() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21380), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Switch_Direction() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21384), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21388), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Comment() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21392), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Export_Error() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21396), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Table_Header() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21400), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tables() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21404), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Tag() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21408), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Target_Line() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21412), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_TARGET_LINE_ITEM() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21416), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Template_recovered() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Temporary() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21424), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21428), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Alignment() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Color() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_File_txt_txt() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Offset() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text_Override() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Text1() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_That_name_already_exists() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_that_the_print_spooler_service_is() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_data_within_the() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_header_text() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_scale_ratio() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21472), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_table() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21476), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_alignment_of_the_table_vertically() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21480), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_attached_dongle_has_expired() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21484), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_azimuth_of_the_slot_being() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21488), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_azimuth_that_will_be_displayed() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21492), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_background_color_of_the_table_even() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21496), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_background_color_of_the_various() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21500), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_blast_contains_delays_with() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21504), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_blast_contains_no_charges_Further() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21508), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Blast_Contains_Null_delays() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21512), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_Block_Model_Contains_Child() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21516), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_bottom_color_of_the_graphs_that() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21520), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_burden_needs_to_be_defined() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21524), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_the_Calcaulated_intercept_value() As String
            <MethodImpl(MethodImplOptions.NoInlining)> Get
                Return ResourceManager.GetString(k.agb.awqd(21528), bzz)
            End Get
        End Property
    End Class
End Namespace
