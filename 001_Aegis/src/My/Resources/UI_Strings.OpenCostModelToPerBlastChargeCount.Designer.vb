Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Public Class UI_Strings

        '''<summary>
        '''  Looks up a localized string similar to Open Cost Model Manager.
        '''</summary>
        Public Shared ReadOnly Property str_Open_Cost_Model_Manager() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15964), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open Existing Project - Save Current Changes?.
        '''</summary>
        Public Shared ReadOnly Property str_Open_Existing_Project_Save_Current() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15968), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open File Location.
        '''</summary>
        Public Shared ReadOnly Property str_Open_File_Location() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15972), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open File Location.
        '''</summary>
        Public Shared ReadOnly Property str_Open_File_Location1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15976), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open Host Rock.
        '''</summary>
        Public Shared ReadOnly Property str_Open_Host_Rock() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15980), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open Ore.
        '''</summary>
        Public Shared ReadOnly Property str_Open_Ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15984), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open Project....
        '''</summary>
        Public Shared ReadOnly Property str_Open_Project() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15988), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open read-only database view of the pit shell cache..
        '''</summary>
        Public Shared ReadOnly Property str_Open_read_only_database_view_of_the() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15992), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open read-only database view of the pit shell cache..
        '''</summary>
        Public Shared ReadOnly Property str_Open_read_only_database_view_of_the1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(15996), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open read-only database view of the pit shell caches..
        '''</summary>
        Public Shared ReadOnly Property str_Open_read_only_database_view_of_the2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16000), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open read-only database view of the reblock caches..
        '''</summary>
        Public Shared ReadOnly Property str_Open_read_only_database_view_of_the3() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16004), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open the read-only database view of the reserve cache..
        '''</summary>
        Public Shared ReadOnly Property str_Open_read_only_database_view_of_the4() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16008), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open Scenario Costs....
        '''</summary>
        Public Shared ReadOnly Property str_Open_Scenario_Costs() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16012), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to This function is disabled in time-variant forecasting mode..
        '''</summary>
        Public Shared ReadOnly Property str_Open_Scenario_Costs_Disabled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16016), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open the break workbook to access grade control related data inputs..
        '''</summary>
        Public Shared ReadOnly Property str_Open_the_break_workbook_to_access() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16020), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open the help file directly related to the WhatsThis? command, which corresponds to the current form for which local help information is being requested..
        '''</summary>
        Public Shared ReadOnly Property str_Open_the_help_file_directly_related_to() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16024), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open VOD Pattern Calculator tool.
        '''</summary>
        Public Shared ReadOnly Property str_Open_VOD_Pattern_Calculator() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16028), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open....
        '''</summary>
        Public Shared ReadOnly Property str_Open1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16032), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Open MultiValue Edit form.
        '''</summary>
        Public Shared ReadOnly Property str_OpenMultiValueEditForm() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16036), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operating.
        '''</summary>
        Public Shared ReadOnly Property str_Operating() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16040), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation could not be completed..
        '''</summary>
        Public Shared ReadOnly Property str_Operation_could_not_be_completed() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16044), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Public Shared ReadOnly Property str_Options() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16048), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Options for.
        '''</summary>
        Public Shared ReadOnly Property str_Options_for() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16052), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Public Shared ReadOnly Property str_Options1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16056), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Or.
        '''</summary>
        Public Shared ReadOnly Property str_Or() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16060), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to or greater.
        '''</summary>
        Public Shared ReadOnly Property str_or_greater() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16064), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to or close this form to proceed with {0} in a limited capacity..
        '''</summary>
        Public Shared ReadOnly Property str_OrCloseThisFormToProceedWithAegisInALimitedCapacity() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16068), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Order.
        '''</summary>
        Public Shared ReadOnly Property str_Order() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16072), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Order Number.
        '''</summary>
        Public Shared ReadOnly Property str_Order_Number() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16076), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ore.
        '''</summary>
        Public Shared ReadOnly Property str_ore() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16080), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore and Host volumes may be inaccurate..
        '''</summary>
        Public Shared ReadOnly Property str_Ore_and_Host_volumes_may_be_inaccurate() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16084), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Color.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16088), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Contacts.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Contacts() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16092), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Contacts and Stope Shapes.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Contacts_and_Stope_Shapes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16096), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Contacts or Stope Shapes.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Contacts_or_Stope_Shapes() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16100), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Distribution Style.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Distribution_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16104), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore per Length Drilled.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_per_Length_Drilled() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16108), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Tonnage.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16112), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Type.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Type() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16116), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Value.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Value() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16120), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Volume.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16124), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore volume could not be calculated..
        '''</summary>
        Public Shared ReadOnly Property str_Ore_volume_could_not_be_calculated() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16128), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore Voxels.
        '''</summary>
        Public Shared ReadOnly Property str_Ore_Voxels() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16132), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ore.
        '''</summary>
        Public Shared ReadOnly Property str_Ore1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16136), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Orebody.
        '''</summary>
        Public Shared ReadOnly Property str_Orebody() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16140), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Origin.
        '''</summary>
        Public Shared ReadOnly Property str_Origin() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16144), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Original Reflection Point.
        '''</summary>
        Public Shared ReadOnly Property str_Original_Reflection_Point() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16148), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Original Reflection Point Energy.
        '''</summary>
        Public Shared ReadOnly Property str_Original_Reflection_Point_Energy() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16152), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Original Reflection Point Weight.
        '''</summary>
        Public Shared ReadOnly Property str_Original_Reflection_Point_Weight() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16156), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OS Information.
        '''</summary>
        Public Shared ReadOnly Property str_OS_Information() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16160), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OS Information.
        '''</summary>
        Public Shared ReadOnly Property str_OS_Information1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16164), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OS Information.
        '''</summary>
        Public Shared ReadOnly Property str_OS_Information2() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16168), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Other.
        '''</summary>
        Public Shared ReadOnly Property str_Other() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16172), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Others.
        '''</summary>
        Public Shared ReadOnly Property str_Others() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16176), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Outer Circle Line Style.
        '''</summary>
        Public Shared ReadOnly Property str_Outer_Circle_Line_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16180), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Outline Style.
        '''</summary>
        Public Shared ReadOnly Property str_Outline_Style() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16184), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The file is outside the Cost Model directory. To associate the model package file with this project, copy the file to the selected flexible cost model directory and try again..
        '''</summary>
        Public Shared ReadOnly Property str_Outside_of_Cost_Model_Directory() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16188), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overlap.
        '''</summary>
        Public Shared ReadOnly Property str_Overlap() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16192), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overlay Attenuation Curve.
        '''</summary>
        Public Shared ReadOnly Property str_Overlay_Attenuation_Curve() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16196), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overlay Curve.
        '''</summary>
        Public Shared ReadOnly Property str_Overlay_Curve() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16200), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overlay Value.
        '''</summary>
        Public Shared ReadOnly Property str_Overlay_Value() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16204), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overlay_Value.
        '''</summary>
        Public Shared ReadOnly Property str_Overlay_Value1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16208), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Override Spacing.
        '''</summary>
        Public Shared ReadOnly Property str_Override_Spacing() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16212), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Override Toe and Collar Spacing.
        '''</summary>
        Public Shared ReadOnly Property str_Override_Toe_and_Collar_Spacing() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16216), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Overrides the stles for the reference/shadow drillholes.
        '''</summary>
        Public Shared ReadOnly Property str_Overrides_the_stles_for_the_reference() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16220), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Override Style.
        '''</summary>
        Public Shared ReadOnly Property str_OverrideStyle() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16224), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pa.
        '''</summary>
        Public Shared ReadOnly Property str_Pa() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16228), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Padding from the outer border used to adjust the height of this grouping..
        '''</summary>
        Public Shared ReadOnly Property str_Padding_from_the_outer_border_used_to() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16232), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Page.
        '''</summary>
        Public Shared ReadOnly Property str_Page() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16236), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Page Count.
        '''</summary>
        Public Shared ReadOnly Property str_Page_Count() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16240), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Page Range Input.
        '''</summary>
        Public Shared ReadOnly Property str_Page_Range_Input() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16244), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pan.
        '''</summary>
        Public Shared ReadOnly Property str_Pan() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16248), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pan: Alt-Middle Click and Drag.
        '''</summary>
        Public Shared ReadOnly Property str_Pan_Alt_Middle_Click_and_Drag() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16252), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Panel Color.
        '''</summary>
        Public Shared ReadOnly Property str_Panel_Color() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16256), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parameter.
        '''</summary>
        Public Shared ReadOnly Property str_Parameter() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16260), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parameter Gauge.
        '''</summary>
        Public Shared ReadOnly Property str_Parameter_Gauge() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16264), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parameter, Units, Mean, Comments.
        '''</summary>
        Public Shared ReadOnly Property str_Parameter_Units_Mean_Comments() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16268), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parent Blocks.
        '''</summary>
        Public Shared ReadOnly Property str_Parent_Blocks() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16272), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Part of another Blast.
        '''</summary>
        Public Shared ReadOnly Property str_Part_of_another_Blast() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16276), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Part of Blast.
        '''</summary>
        Public Shared ReadOnly Property str_Part_of_Blast() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16280), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Partial.
        '''</summary>
        Public Shared ReadOnly Property str_Partial() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16284), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Partial CAD integration.
        '''</summary>
        Public Shared ReadOnly Property str_Partial_CAD_integration() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16288), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parts.
        '''</summary>
        Public Shared ReadOnly Property str_Parts() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16292), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Passing.
        '''</summary>
        Public Shared ReadOnly Property str_Passing() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16296), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste.
        '''</summary>
        Public Shared ReadOnly Property str_Paste() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16300), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste (Ctrl+V).
        '''</summary>
        Public Shared ReadOnly Property str_Paste_Ctrl() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16304), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste Into Cells.
        '''</summary>
        Public Shared ReadOnly Property str_Paste_Into_Cells() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16308), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste into multiple pages.
        '''</summary>
        Public Shared ReadOnly Property str_Paste_into_multiple_pages() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16312), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste slot pattern holes from the clipboard into the grid.
        '''</summary>
        Public Shared ReadOnly Property str_Paste_slot_pattern_holes_from() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16316), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste the clipboard data into the currently selected cell..
        '''</summary>
        Public Shared ReadOnly Property str_Paste_the_clipboard_data_into_the() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16320), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Paste the contents of the clipboard into the currently selected cell..
        '''</summary>
        Public Shared ReadOnly Property str_Paste_the_contents_of_the_clipboard() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16324), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Path.
        '''</summary>
        Public Shared ReadOnly Property str_Path() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16328), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Path Coordinates.
        '''</summary>
        Public Shared ReadOnly Property str_Path_Coordinates() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16332), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Path.
        '''</summary>
        Public Shared ReadOnly Property str_Path1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16336), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16340), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Break.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Break() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16344), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Bulk Internal Energy.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Bulk_Internal_Energy() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16348), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Burden.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Burden() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16352), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern_Burden.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Burden1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16356), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Charge Diameter.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Charge_Diameter() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16360), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Charge Diameter VOD.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Charge_Diameter_VOD() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16364), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Detonation Pressure.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Detonation_Pressure() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16368), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16372), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent Energy Factor.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Energy_Factor() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16376), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent Powder Factor (Mass).
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Powder_Factor_Mass() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16380), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent Powder Factor (Volume).
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Powder_Factor_Volume() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16384), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent Radius.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Radius() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16388), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern_Extent_Radius.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Radius1() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16392), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Extent Tonnage.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Extent_Tonnage() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16396), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Spacing.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Spacing() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16400), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pattern Volumetric Reaction Extent.
        '''</summary>
        Public Shared ReadOnly Property str_Pattern_Volumetric_Reaction_Extent() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16404), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Peak Particle Velocity.
        '''</summary>
        Public Shared ReadOnly Property str_Peak_Particle_Velocity() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16408), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Peak Stress.
        '''</summary>
        Public Shared ReadOnly Property str_Peak_Stress() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16412), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Penetration Rate.
        '''</summary>
        Public Shared ReadOnly Property str_Penetration_Rate() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16416), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Per.
        '''</summary>
        Public Shared ReadOnly Property str_Per() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16420), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to per blast-table = Blast_id.
        '''</summary>
        Public Shared ReadOnly Property str_per_blast_table_blastid() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16424), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to per blast-table = ChargeCount.
        '''</summary>
        Public Shared ReadOnly Property str_per_blast_table_chargecount() As String
            <Global.System.Runtime.CompilerServices.MethodImplAttribute(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
            Get
                Return ResourceManager.GetString(k.agb.awqd(16428), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
