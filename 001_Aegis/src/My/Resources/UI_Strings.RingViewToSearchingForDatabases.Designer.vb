Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Ring_View() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_With_Duplicate_Hole_Names() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingMarkersCenter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Ahead_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Behind_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rings_Involved() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingSet() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_All_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Costs_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Costs_Scenario() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Product_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Ring_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset_Summary() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ringset1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RingSetCreationParameters() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RMR() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RMR1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Data_File() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Density() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Name() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Ore_Strengths() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Properties_Modulus_Values_Known() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Properties_Wave_Values_Known() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Strength() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Strengths() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rock_Type() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rod_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rod_Count_by_Quarter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Root_Charge_Weight() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18884), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rot() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18888), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotate_the_slot_view_so_that_the_axis_is() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18892), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotated() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18896), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18900), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation_angle() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18904), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation_Convention() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18908), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rotation1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18912), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18916), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_Precision() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18920), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rounding_To() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18924), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Row_Background_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18928), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Row_Sort_Order() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18932), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rows() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18936), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rows1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18940), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rules_without_primer_and_detonator() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18944), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Run_Time_Lock_ENABLED() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18948), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Run_Time_minutes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18952), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RWS_Powder_Factor() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18956), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18960), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_save_a_copy() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18964), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Active_Parameters() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18968), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_all_changes_to_the_database() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18972), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_As() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18976), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18980), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Changes_to_the_Current_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18984), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_changes_to_the_data_set() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18988), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_changes1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18992), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_current_changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(18996), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Current_Viewport_Configuration() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19000), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_data_to_file() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19004), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Data_to_File1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19008), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Here() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19012), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_Project_Automatically() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19016), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_changes_to_the_current() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19020), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_changes_to_the_database() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19024), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_arrangement_of_Aegis() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19028), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_report_changes() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19032), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_current_settings_to_an() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19036), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_project_automatically_at_key() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19040), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_settings_archive_to_the() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19044), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_the_settings_to_custom_location() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19048), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_to() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19052), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_to_Desktop() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19056), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Save_To_Gallery() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19060), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_saving_as_an_older_version_of_aegis_will_result() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19064), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Saving_Preferences() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19068), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SB_Ratio() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19072), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19076), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Display_Alignment() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19080), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Display_Text() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19084), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Down() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19088), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_charge_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19092), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_hole_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19096), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_hole_diameter_to_larger_or1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19100), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_primer_diameter_to_larger_or() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19104), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_surveyed_hole_diameter_to() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19108), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_the_surveyed_hole_diameter_to1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19112), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Units() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19116), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Up() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19120), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19124), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaled_Distance() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19128), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaled_Distance1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19132), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scaling_Methodology() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19136), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scanning0ForAServer() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19140), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scatter() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19144), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19148), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_All_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19152), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Blast_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19156), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Costs_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19160), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Product_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19164), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Properties() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19168), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Properties_Table() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19172), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Property_Changed_from() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19176), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Report() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19180), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Ring_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19184), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_Ringset_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19188), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario1() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19192), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19196), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD_From_Free_Face() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19200), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SD_PPV() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19204), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SE() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19208), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Search_Complete() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19212), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_an_Analyzer_License() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19216), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Searching_for_databases() As String
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>  _
            Get
                Return ResourceManager.GetString(k.agb.awqd(19220), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
