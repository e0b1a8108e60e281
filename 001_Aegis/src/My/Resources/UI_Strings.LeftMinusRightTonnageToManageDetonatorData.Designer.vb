Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Left_Minus_Right_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Minus_Right_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_of_hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host_Rock_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Host_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Ore_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume_of_Host_Rock() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Volume_of_Ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Right_Voxel_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Scenario_ID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left_Side() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Left1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Length() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Length_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Lengths() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Leg_Lengths1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Font() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Padding() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Position() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legend_Visible() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_legend_with_that_name_already_exists() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Legends() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Drilled2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length_Reamed() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14220), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14224), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14228), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length3() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14232), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Length4() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14236), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Less_than() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14240), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThan() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14244), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThan_Duplicate_1_() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14248), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThanOrEqualTo() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14252), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LessThanOrEqualTo_Duplicate_1_() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14256), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Letter() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14260), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Level() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14264), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Expiration() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14268), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_license_file_was_not_found() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14272), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Folder() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14276), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14280), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14284), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Information2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14288), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Initialization_Complete() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14292), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_license_is_not_authorized() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14296), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_not_Found_Click_Retry_to() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14300), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_not_found_Insert_dongle_and() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14304), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_status() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14308), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_status_HDD() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14312), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_type_Expiry_Date() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14316), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_License_Values() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14320), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LicenseCheckoutFailure() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14324), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LicenseID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14328), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14332), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14336), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Options1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14340), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14344), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Light_Table_Settings() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14348), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Limited_Executions_Lock_Enabled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14352), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_line() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14356), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14360), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Dash_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14364), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Item() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14368), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Name() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14372), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Number() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14376), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Offset() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14380), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Opacity() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14384), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14388), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14392), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Thickness() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14396), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Width() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14400), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Line_Width_Fraction() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14404), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lo() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14408), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14412), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Area() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14416), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14420), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14424), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loaded_Slot_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14428), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Aegis() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Database() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_global_settings() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Parameters() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Loading_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LocalServer() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Location() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Location_folder_doesn_exist_Do_You() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_Holes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_Ring_Set() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lock_the_geometry_of_all_holes_and() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Locked() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Locks_the_item_from_having_its_size_or() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Logarithmic() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Long_Section_View1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Longest_Breakthrough_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Longest_Hole() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LOW_ALL_CAPS() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Lower_Bound() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LowerBound() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Machine_ID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MachineID() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Major_step_size_is_not_multiple_of_the() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Make_Active() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Cord_Specific_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Manage_Detonator_Specific_Data() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(14548), resourceCulture)
            End Get
        End Property

    End Class
End Namespace
