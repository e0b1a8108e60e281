Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Left_Minus_Right_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_of_hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host_Rock_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume_of_Host_Rock() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume_of_Ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Scenario_ID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Side() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Length() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Length_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Lengths() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Lengths1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Font() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Padding() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Position() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Visible() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_legend_with_that_name_already_exists() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legends() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Reamed() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14220), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14224), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14228), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length3() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14232), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length4() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14236), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Less_than() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14240), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThan() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14244), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThan_Duplicate_1_() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14248), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThanOrEqualTo() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14252), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThanOrEqualTo_Duplicate_1_() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14256), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Letter() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14260), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Level() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14264), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Expiration() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14268), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_license_file_was_not_found() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14272), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Folder() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14276), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14280), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14284), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14288), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Initialization_Complete() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14292), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_license_is_not_authorized() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14296), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_not_Found_Click_Retry_to() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14300), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_not_found_Insert_dongle_and() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14304), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_status() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14308), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_status_HDD() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14312), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_type_Expiry_Date() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14316), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Values() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14320), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LicenseCheckoutFailure() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14324), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LicenseID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14328), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14332), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14336), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Options1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14340), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14344), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Settings() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14348), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Limited_Executions_Lock_Enabled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14352), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_line() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14356), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14360), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Dash_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14364), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Item() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14368), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Name() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14372), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Number() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14376), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Offset() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14380), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Opacity() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14384), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14388), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14392), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Thickness() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14396), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Width() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14400), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Width_Fraction() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14404), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lo() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14408), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14412), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Area() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14416), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14420), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14424), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Slot_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14428), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Aegis() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Database() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_global_settings() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Parameters() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LocalServer() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Location() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Location_folder_doesn_exist_Do_You() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_Ring_Set() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14472), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_the_geometry_of_all_holes_and() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14476), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Locked() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14480), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Locks_the_item_from_having_its_size_or() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14484), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Logarithmic() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14488), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14492), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14496), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14500), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Longest_Breakthrough_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14504), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Longest_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14508), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LOW_ALL_CAPS() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14512), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lower_Bound() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14516), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_LowerBound() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14520), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Machine_ID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14524), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_MachineID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14528), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Major_step_size_is_not_multiple_of_the() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14532), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Make_Active() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14536), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14540), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Cord_Specific_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14544), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Detonator_Specific_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14548), bzz)
            End Get
        End Property

    End Class
End Namespace
