Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Strings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("My.Resources.Strings", GetType(Strings).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property str_Absolute() As String
            Get
                Return ResourceManager.GetString("str_Absolute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Angle_measured_in_degrees() As String
            Get
                Return ResourceManager.GetString("str_Angle_measured_in_degrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Angle_measured_in_radians() As String
            Get
                Return ResourceManager.GetString("str_Angle_measured_in_radians", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Area_represented_in_square_feet() As String
            Get
                Return ResourceManager.GetString("str_Area_represented_in_square_feet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Area_represented_in_square_meters() As String
            Get
                Return ResourceManager.GetString("str_Area_represented_in_square_meters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Cancel() As String
            Get
                Return ResourceManager.GetString("str_Cancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Clear() As String
            Get
                Return ResourceManager.GetString("str_Clear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Close() As String
            Get
                Return ResourceManager.GetString("str_Close", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_ColumnSpecific() As String
            Get
                Return ResourceManager.GetString("str_ColumnSpecific", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Copy() As String
            Get
                Return ResourceManager.GetString("str_Copy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Copy1() As String
            Get
                Return ResourceManager.GetString("str_Copy1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Cut() As String
            Get
                Return ResourceManager.GetString("str_Cut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Dashes1() As String
            Get
                Return ResourceManager.GetString("str_Dashes1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Delete() As String
            Get
                Return ResourceManager.GetString("str_Delete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Delete1() As String
            Get
                Return ResourceManager.GetString("str_Delete1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Density() As String
            Get
                Return ResourceManager.GetString("str_Density", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Details() As String
            Get
                Return ResourceManager.GetString("str_Details", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Discard() As String
            Get
                Return ResourceManager.GetString("str_Discard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_DiscardChanges() As String
            Get
                Return ResourceManager.GetString("str_DiscardChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_DontSave() As String
            Get
                Return ResourceManager.GetString("str_DontSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_End_Line_Cap() As String
            Get
                Return ResourceManager.GetString("str_End_Line_Cap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Error_loading_file() As String
            Get
                Return ResourceManager.GetString("str_Error_loading_file", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Fractional() As String
            Get
                Return ResourceManager.GetString("str_Fractional", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_hide() As String
            Get
                Return ResourceManager.GetString("str_hide", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_href_details_div() As String
            Get
                Return ResourceManager.GetString("str_href_details_div", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_ID1() As String
            Get
                Return ResourceManager.GetString("str_ID1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Imperial() As String
            Get
                Return ResourceManager.GetString("str_Imperial", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Import() As String
            Get
                Return ResourceManager.GetString("str_Import", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Import_SVG_Icon() As String
            Get
                Return ResourceManager.GetString("str_Import_SVG_Icon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Infinity() As String
            Get
                Return ResourceManager.GetString("str_Infinity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Invalid_Input() As String
            Get
                Return ResourceManager.GetString("str_Invalid_Input", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Invalid_Value() As String
            Get
                Return ResourceManager.GetString("str_Invalid_Value", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Manufacturer() As String
            Get
                Return ResourceManager.GetString("str_Manufacturer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Maximum_Charge_Toe() As String
            Get
                Return ResourceManager.GetString("str_Maximum_Charge_Toe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Metric() As String
            Get
                Return ResourceManager.GetString("str_Metric", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_mm() As String
            Get
                Return ResourceManager.GetString("str_mm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_More_Colors() As String
            Get
                Return ResourceManager.GetString("str_More_Colors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Move_Down() As String
            Get
                Return ResourceManager.GetString("str_Move_Down", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Move_Left() As String
            Get
                Return ResourceManager.GetString("str_Move_Left", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Move_Right() As String
            Get
                Return ResourceManager.GetString("str_Move_Right", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Move_Up() As String
            Get
                Return ResourceManager.GetString("str_Move_Up", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Name() As String
            Get
                Return ResourceManager.GetString("str_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Name1() As String
            Get
                Return ResourceManager.GetString("str_Name1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_No() As String
            Get
                Return ResourceManager.GetString("str_No", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_No_Angle_Converter() As String
            Get
                Return ResourceManager.GetString("str_No_Angle_Converter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_No_Color() As String
            Get
                Return ResourceManager.GetString("str_No_Color", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_No_color1() As String
            Get
                Return ResourceManager.GetString("str_No_color1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_No_icon() As String
            Get
                Return ResourceManager.GetString("str_No_icon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_None_between_parenthesis() As String
            Get
                Return ResourceManager.GetString("str_None_between_parenthesis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_OK() As String
            Get
                Return ResourceManager.GetString("str_OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Opacity() As String
            Get
                Return ResourceManager.GetString("str_Opacity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Opacity1() As String
            Get
                Return ResourceManager.GetString("str_Opacity1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Open_File_Location() As String
            Get
                Return ResourceManager.GetString("str_Open_File_Location", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Paste() As String
            Get
                Return ResourceManager.GetString("str_Paste", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Paste1() As String
            Get
                Return ResourceManager.GetString("str_Paste1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Project() As String
            Get
                Return ResourceManager.GetString("str_Project", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_rad() As String
            Get
                Return ResourceManager.GetString("str_rad", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Remove_Item_from_List() As String
            Get
                Return ResourceManager.GetString("str_Remove_Item_from_List", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Save() As String
            Get
                Return ResourceManager.GetString("str_Save", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_show() As String
            Get
                Return ResourceManager.GetString("str_show", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Bar_span_span_width_Details() As String
            Get
                Return ResourceManager.GetString("str_span_width_Bar_span_span_width_Details", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Energy_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Energy_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width10() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width6() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width7() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width8() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Imperial_span_span_width9() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width10() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width6() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width7() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width8() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Metric_span_span_width9() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Other_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Other_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Others_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Others_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Pascal_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Pascal_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Bulk_energy() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Bulk_energy1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Density5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Density5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Energy() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Energy1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Energy2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Energy3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Impulse5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Impulse5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Length() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Length1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Length2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Length3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Linear() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Linear1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Linear2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Powder() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Powder1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Powder2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Powder3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure6() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Pressure7() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Pressure7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Specific5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Spherical() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Spherical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Spherical1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Spherical1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Spherical2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Spherical2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Spherical3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Spherical3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Time() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Time", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Time1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Time1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Value() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Value", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Value1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Value1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Velocity() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Velocity1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Velocity2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Velocity3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Volume() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Volume", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Volume1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Volume1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Volume2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Volume2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight10() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight11() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight6() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight7() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight8() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width_Weight9() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Unit_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Unit_span_span_width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_Unit_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Unit_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Start_Line_Cap() As String
            Get
                Return ResourceManager.GetString("str_Start_Line_Cap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Supplier() As String
            Get
                Return ResourceManager.GetString("str_Supplier", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_The_value_must_be_decimal() As String
            Get
                Return ResourceManager.GetString("str_The_value_must_be_decimal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Type() As String
            Get
                Return ResourceManager.GetString("str_Type", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Un_check() As String
            Get
                Return ResourceManager.GetString("str_Un_check", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Unable_to_load() As String
            Get
                Return ResourceManager.GetString("str_Unable_to_load", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Unable_to_load_any_SVG_files_from() As String
            Get
                Return ResourceManager.GetString("str_Unable_to_load_any_SVG_files_from", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Use_set_of_data_and_the_statistical() As String
            Get
                Return ResourceManager.GetString("str_Use_set_of_data_and_the_statistical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_ut() As String
            Get
                Return ResourceManager.GetString("str_ut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Values() As String
            Get
                Return ResourceManager.GetString("str_Values", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Weight() As String
            Get
                Return ResourceManager.GetString("str_Weight", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Weight1() As String
            Get
                Return ResourceManager.GetString("str_Weight1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Yes() As String
            Get
                Return ResourceManager.GetString("str_Yes", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property SR_STToWithSpaceST() As String
            Get
                Return ResourceManager.GetString("SR_STToWithSpaceST", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Common() As String
            Get
                Return ResourceManager.GetString("str_Common", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_TransparentPercentage() As String
            Get
                Return ResourceManager.GetString("str_TransparentPercentage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_convert_value_and_text() As String
            Get
                Return ResourceManager.GetString("str_convert_value_and_text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_span_width_span1_span() As String
            Get
                Return ResourceManager.GetString("str_span_width_span1_span", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_value_unit() As String
            Get
                Return ResourceManager.GetString("str_value_unit", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
