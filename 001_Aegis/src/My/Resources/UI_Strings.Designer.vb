Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Partial Public Class UI_Strings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New HiddenKeyResourceManager("Aegis.UI_Strings", GetType(UI_Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' Most strings are looked up under a key the obfuscator hid (k.agb.awqd), which gives no key back:
        ''' such a string, like the hidden table's own strings, is empty; a plain key reads its entry.
        ''' </summary>
        Private NotInheritable Class HiddenKeyResourceManager
            Inherits Global.System.Resources.ResourceManager

            Public Sub New(baseName As String, assembly As Global.System.Reflection.Assembly)
                MyBase.New(baseName, assembly)
            End Sub

            Public Overrides Function GetString(name As String, culture As Global.System.Globalization.CultureInfo) As String
                If String.IsNullOrEmpty(name) Then Return String.Empty
                Return MyBase.GetString(name, culture)
            End Function
        End Class

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Public Shared ReadOnly Property Assigned() As String
            Get
                Return ResourceManager.GetString("Assigned", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusBannedMessage() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_BannedMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusBannedTitle() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_BannedTitle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusInternalErrorMessage() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_InternalErrorMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusInternalErrorTitle() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_InternalErrorTitle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusMatchesDifferentServerMessage() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_MatchesDifferentServerMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusMatchesDifferentServerTitle() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_MatchesDifferentServerTitle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RegistrationStatusUnregisteredTitle() As String
            Get
                Return ResourceManager.GetString("RegistrationStatus_UnregisteredTitle", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ServerDoesntMatchRegistration() As String
            Get
                Return ResourceManager.GetString("ServerDoesntMatchRegistration", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_0RingConnections() As String
            Get
                Return ResourceManager.GetString("str_0RingConnections", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_1_Hour() As String
            Get
                Return ResourceManager.GetString("str_1_Hour", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_1_Week() As String
            Get
                Return ResourceManager.GetString("str_1_Week", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_10_Minutes() As String
            Get
                Return ResourceManager.GetString("str_10_Minutes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_2_Days() As String
            Get
                Return ResourceManager.GetString("str_2_Days", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_2_Minutes() As String
            Get
                Return ResourceManager.GetString("str_2_Minutes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_20_Minutes() As String
            Get
                Return ResourceManager.GetString("str_20_Minutes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_24_Hours() As String
            Get
                Return ResourceManager.GetString("str_24_Hours", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_3_Days() As String
            Get
                Return ResourceManager.GetString("str_3_Days", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_3_Minutes() As String
            Get
                Return ResourceManager.GetString("str_3_Minutes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_30_days() As String
            Get
                Return ResourceManager.GetString("str_30_days", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_90_days() As String
            Get
                Return ResourceManager.GetString("str_90_days", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_About() As String
            Get
                Return ResourceManager.GetString("str_About", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Above_hole() As String
            Get
                Return ResourceManager.GetString("str_Above_hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Access_to_the_selected_folder() As String
            Get
                Return ResourceManager.GetString("str_Access_to_the_selected_folder", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ActivatedServerNotFound() As String
            Get
                Return ResourceManager.GetString("str_ActivatedServerNotFound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Active_Host_Rock() As String
            Get
                Return ResourceManager.GetString("str_Active_Host_Rock", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Active_Ore_Type() As String
            Get
                Return ResourceManager.GetString("str_Active_Ore_Type", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Active_ring_set_has_no_reference_line() As String
            Get
                Return ResourceManager.GetString("str_Active_ring_set_has_no_reference_line", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Active_Tab_Help() As String
            Get
                Return ResourceManager.GetString("str_Active_Tab_Help", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Active_tab_is_not_workflow() As String
            Get
                Return ResourceManager.GetString("str_Active_tab_is_not_workflow", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Actual() As String
            Get
                Return ResourceManager.GetString("str_Actual", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Actual_Spacing() As String
            Get
                Return ResourceManager.GetString("str_Actual_Spacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ActualHole() As String
            Get
                Return ResourceManager.GetString("str_ActualHole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add() As String
            Get
                Return ResourceManager.GetString("str_Add", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_After() As String
            Get
                Return ResourceManager.GetString("str_Add_After", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_all_the_supported_wireframe_files() As String
            Get
                Return ResourceManager.GetString("str_Add_all_the_supported_wireframe_files", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Before() As String
            Get
                Return ResourceManager.GetString("str_Add_Before", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Break_Mesh_To_Drawing() As String
            Get
                Return ResourceManager.GetString("str_Add_Break_Mesh_To_Drawing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Break_Mesh_to_Wireframes() As String
            Get
                Return ResourceManager.GetString("str_Add_Break_Mesh_to_Wireframes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Break_Meshes_to_Wireframes() As String
            Get
                Return ResourceManager.GetString("str_Add_Break_Meshes_to_Wireframes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Charge() As String
            Get
                Return ResourceManager.GetString("str_Add_Charge", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Add_Diameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_File() As String
            Get
                Return ResourceManager.GetString("str_Add_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Folder() As String
            Get
                Return ResourceManager.GetString("str_Add_Folder", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_generic_line_to_the_view() As String
            Get
                Return ResourceManager.GetString("str_Add_generic_line_to_the_view", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Hole() As String
            Get
                Return ResourceManager.GetString("str_Add_Hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Marker() As String
            Get
                Return ResourceManager.GetString("str_Add_Marker", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_New_Bit_Diameters() As String
            Get
                Return ResourceManager.GetString("str_Add_New_Bit_Diameters", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_new_bit_diameters_to_the_drill_rig() As String
            Get
                Return ResourceManager.GetString("str_Add_new_bit_diameters_to_the_drill_rig", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_New_Hole() As String
            Get
                Return ResourceManager.GetString("str_Add_New_Hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_New_Row() As String
            Get
                Return ResourceManager.GetString("str_Add_New_Row", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Polyline() As String
            Get
                Return ResourceManager.GetString("str_Add_Polyline", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Priming_Point() As String
            Get
                Return ResourceManager.GetString("str_Add_Priming_Point", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Reamed_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Add_Reamed_Diameter", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report() As String
            Get
                Return ResourceManager.GetString("str_Add_Report", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report_to_Ring_Set() As String
            Get
                Return ResourceManager.GetString("str_Add_Report_to_Ring_Set", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report_to_Scenario() As String
            Get
                Return ResourceManager.GetString("str_Add_Report_to_Scenario", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report_to_the_Active_Blast() As String
            Get
                Return ResourceManager.GetString("str_Add_Report_to_the_Active_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report_To_the_Current_Active() As String
            Get
                Return ResourceManager.GetString("str_Add_Report_To_the_Current_Active", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Report_To_the_Current_Active_Ring() As String
            Get
                Return ResourceManager.GetString("str_Add_Report_To_the_Current_Active_Ring", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Ring() As String
            Get
                Return ResourceManager.GetString("str_Add_Ring", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Ring_After() As String
            Get
                Return ResourceManager.GetString("str_Add_Ring_After", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Ring_Before() As String
            Get
                Return ResourceManager.GetString("str_Add_Ring_Before", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Rings_to_Ring_Set() As String
            Get
                Return ResourceManager.GetString("str_Add_Rings_to_Ring_Set", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_rings_to_the_current_ring_set_that() As String
            Get
                Return ResourceManager.GetString("str_Add_rings_to_the_current_ring_set_that", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_row_to_the_table() As String
            Get
                Return ResourceManager.GetString("str_Add_row_to_the_table", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_sequence_to_the_loaded_holes_in() As String
            Get
                Return ResourceManager.GetString("str_Add_sequence_to_the_loaded_holes_in", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Slot() As String
            Get
                Return ResourceManager.GetString("str_Add_Slot", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_Slot_To_Active_Ring() As String
            Get
                Return ResourceManager.GetString("str_Add_Slot_To_Active_Ring", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_the_item_to_the_database() As String
            Get
                Return ResourceManager.GetString("str_Add_the_item_to_the_database", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_to_Database() As String
            Get
                Return ResourceManager.GetString("str_Add_to_Database", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Add_to_Database1() As String
            Get
                Return ResourceManager.GetString("str_Add_to_Database1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AddBlast() As String
            Get
                Return ResourceManager.GetString("str_AddBlast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Added_Lines() As String
            Get
                Return ResourceManager.GetString("str_Added_Lines", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Added_number_holes_for_ring_id() As String
            Get
                Return ResourceManager.GetString("str_Added_number_holes_for_ring_id", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_added_to_the_Project_wireframes() As String
            Get
                Return ResourceManager.GetString("str_added_to_the_Project_wireframes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AddHorizontalPlane() As String
            Get
                Return ResourceManager.GetString("str_AddHorizontalPlane", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adding_Mesh_to_Drawing() As String
            Get
                Return ResourceManager.GetString("str_Adding_Mesh_to_Drawing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adding_Meshes() As String
            Get
                Return ResourceManager.GetString("str_Adding_Meshes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adding_to_Drawing() As String
            Get
                Return ResourceManager.GetString("str_Adding_to_Drawing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adding_wireframes() As String
            Get
                Return ResourceManager.GetString("str_Adding_wireframes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Additional_Comments() As String
            Get
                Return ResourceManager.GetString("str_Additional_Comments", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Additional_Details() As String
            Get
                Return ResourceManager.GetString("str_Additional_Details", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Address() As String
            Get
                Return ResourceManager.GetString("str_Address", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AddVerticalPlane() As String
            Get
                Return ResourceManager.GetString("str_AddVerticalPlane", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Reference_Line_Styles() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Reference_Line_Styles", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Display_Options() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Display_Options", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Display_Options1() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Display_Options1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Hole_Style() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Hole_Style", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Names() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Names", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Settings() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Settings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Ring_Tolerance() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Ring_Tolerance", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Rings() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Rings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjacent_Rings_Settings() As String
            Get
                Return ResourceManager.GetString("str_Adjacent_Rings_Settings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjust_Collar_and_Toe_spacing() As String
            Get
                Return ResourceManager.GetString("str_Adjust_Collar_and_Toe_spacing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjust_the_fixed_pivot_settings_of_the() As String
            Get
                Return ResourceManager.GetString("str_Adjust_the_fixed_pivot_settings_of_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Adjust_the_fixed_pivot_settings_of_the1() As String
            Get
                Return ResourceManager.GetString("str_Adjust_the_fixed_pivot_settings_of_the1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Advanced_Costing_Blast() As String
            Get
                Return ResourceManager.GetString("str_Advanced_Costing_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Advanced_Iso_Surface() As String
            Get
                Return ResourceManager.GetString("str_Advanced_Iso_Surface", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Advanced_Isosurface() As String
            Get
                Return ResourceManager.GetString("str_Advanced_Isosurface", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Advanced_Isosurface_Disabled() As String
            Get
                Return ResourceManager.GetString("str_Advanced_Isosurface_Disabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis() As String
            Get
                Return ResourceManager.GetString("str_Aegis", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Add_Hole() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Add_Hole", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_attempted_to_recover_corrupted() As String
            Get
                Return ResourceManager.GetString("str_Aegis_attempted_to_recover_corrupted", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Blast() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Blast", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Blasts() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Blasts", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Cancel_Surveyed_Hole_Import() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Cancel_Surveyed_Hole_Import", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Cannot_Drill_the_Slot_Pattern() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Cannot_Drill_the_Slot_Pattern", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Cannot_paste_copied_values_into() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Cannot_paste_copied_values_into", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Clear_entered_data() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Clear_entered_data", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_Close_Surveyed_Hole_Import_Form() As String
            Get
                Return ResourceManager.GetString("str_Aegis_Close_Surveyed_Hole_Import_Form", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
