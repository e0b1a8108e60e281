Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Ring_View() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18756), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_With_Duplicate_Hole_Names() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18760), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18764), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingMarkersCenter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18768), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18772), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Ahead_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18776), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Behind_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18780), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Involved() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18784), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingSet() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18788), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_All_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18792), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Costs_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18796), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Costs_Scenario() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18800), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Product_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18804), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18808), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Ring_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18812), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Summary() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18816), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18820), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingSetCreationParameters() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18824), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RMR() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18828), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RMR1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18832), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18836), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Data_File() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18840), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Density() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18844), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Name() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18848), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Ore_Strengths() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18852), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Properties_Modulus_Values_Known() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18856), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Properties_Wave_Values_Known() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18860), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Strength() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18864), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Strengths() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18868), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Type() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18872), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rod_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18876), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rod_Count_by_Quarter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18880), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Root_Charge_Weight() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18884), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rot() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18888), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotate_the_slot_view_so_that_the_axis_is() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18892), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotated() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18896), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18900), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation_angle() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18904), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation_Convention() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18908), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18912), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18916), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_Precision() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18920), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_To() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18924), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Row_Background_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18928), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Row_Sort_Order() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18932), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rows() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18936), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rows1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18940), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rules_without_primer_and_detonator() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18944), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Run_Time_Lock_ENABLED() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18948), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Run_Time_minutes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18952), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_RWS_Powder_Factor() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18956), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18960), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_save_a_copy() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18964), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Active_Parameters() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18968), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_all_changes_to_the_database() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18972), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_As() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18976), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18980), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Changes_to_the_Current_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18984), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_changes_to_the_data_set() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18988), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_changes1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18992), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_current_changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18996), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Current_Viewport_Configuration() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19000), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_data_to_file() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19004), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Data_to_File1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19008), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Here() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19012), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Project_Automatically() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19016), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_changes_to_the_current() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19020), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_changes_to_the_database() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19024), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_arrangement_of_Aegis() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19028), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_report_changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19032), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_settings_to_an() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19036), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_project_automatically_at_key() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19040), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_settings_archive_to_the() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19044), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_settings_to_custom_location() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19048), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_to() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19052), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_to_Desktop() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19056), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_To_Gallery() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19060), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_saving_as_an_older_version_of_aegis_will_result() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19064), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Saving_Preferences() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19068), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SB_Ratio() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19072), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19076), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Display_Alignment() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19080), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Display_Text() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19084), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Down() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19088), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_charge_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19092), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_hole_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19096), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_hole_diameter_to_larger_or1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19100), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_primer_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19104), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_surveyed_hole_diameter_to() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19108), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_surveyed_hole_diameter_to1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19112), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Units() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19116), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Up() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19120), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19124), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaled_Distance() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19128), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaled_Distance1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19132), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaling_Methodology() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19136), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scanning0ForAServer() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19140), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scatter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19144), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19148), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_All_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19152), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Blast_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19156), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Costs_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19160), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Product_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19164), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19168), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Properties_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19172), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Property_Changed_from() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19176), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Report() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19180), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Ring_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19184), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Ringset_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19188), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19192), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19196), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD_From_Free_Face() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19200), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD_PPV() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19204), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_SE() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19208), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Search_Complete() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19212), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_an_Analyzer_License() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19216), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_databases() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19220), bzz)
            End Get
        End Property
    End Class
End Namespace
