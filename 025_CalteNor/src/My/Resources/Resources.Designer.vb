Namespace My.Resources

    '''<summary>
    '''  The project's default resources (strings and images), as the callers of My.Resources name them.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CalteNor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Common_DataBinding_MissingMemberException() As String
            Get
                Return ResourceManager.GetString("Common_DataBinding_MissingMemberException", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEGREE_SYMBOL() As String
            Get
                Return ResourceManager.GetString("DEGREE_SYMBOL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Double_LeadingDecimalSeparator() As String
            Get
                Return ResourceManager.GetString("Double_LeadingDecimalSeparator", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Format_Meas_diameterInch() As String
            Get
                Return ResourceManager.GetString("Format_Meas_diameterInch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Global_No() As String
            Get
                Return ResourceManager.GetString("Global_No", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Global_Yes() As String
            Get
                Return ResourceManager.GetString("Global_Yes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaxLessThanMinError() As String
            Get
                Return ResourceManager.GetString("MaxLessThanMinError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinGreaterThanMaxError() As String
            Get
                Return ResourceManager.GetString("MinGreaterThanMaxError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrimerDatabaseId() As String
            Get
                Return ResourceManager.GetString("PrimerDatabaseId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrimerName() As String
            Get
                Return ResourceManager.GetString("PrimerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrimerSupplier() As String
            Get
                Return ResourceManager.GetString("PrimerSupplier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrimerWeight() As String
            Get
                Return ResourceManager.GetString("PrimerWeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_UnitFormat() As String
            Get
                Return ResourceManager.GetString("STR_UnitFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StandardTextFormat() As String
            Get
                Return ResourceManager.GetString("StandardTextFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String_HoleDiameterFormat() As String
            Get
                Return ResourceManager.GetString("String_HoleDiameterFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Supergrid_Headers_Units_General() As String
            Get
                Return ResourceManager.GetString("Supergrid_Headers_Units_General", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property local_id() As String
            Get
                Return ResourceManager.GetString("local_id", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_AngleDisplayTextbox2Name() As String
            Get
                Return ResourceManager.GetString("str_AngleDisplayTextbox2Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Angle_measured_in_degrees() As String
            Get
                Return ResourceManager.GetString("str_Angle_measured_in_degrees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Angle_measured_in_radians() As String
            Get
                Return ResourceManager.GetString("str_Angle_measured_in_radians", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Area_represented_in_square_feet() As String
            Get
                Return ResourceManager.GetString("str_Area_represented_in_square_feet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Area_represented_in_square_meters() As String
            Get
                Return ResourceManager.GetString("str_Area_represented_in_square_meters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Details() As String
            Get
                Return ResourceManager.GetString("str_Details", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Error_loading_file() As String
            Get
                Return ResourceManager.GetString("str_Error_loading_file", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ID1() As String
            Get
                Return ResourceManager.GetString("str_ID1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Imperial() As String
            Get
                Return ResourceManager.GetString("str_Imperial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Import_SVG_Icon() As String
            Get
                Return ResourceManager.GetString("str_Import_SVG_Icon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Infinity() As String
            Get
                Return ResourceManager.GetString("str_Infinity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Invalid_Input() As String
            Get
                Return ResourceManager.GetString("str_Invalid_Input", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Invalid_Value() As String
            Get
                Return ResourceManager.GetString("str_Invalid_Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Metric() As String
            Get
                Return ResourceManager.GetString("str_Metric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Name() As String
            Get
                Return ResourceManager.GetString("str_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Supplier() As String
            Get
                Return ResourceManager.GetString("str_Supplier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_The_value_must_be_decimal() As String
            Get
                Return ResourceManager.GetString("str_The_value_must_be_decimal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Type() As String
            Get
                Return ResourceManager.GetString("str_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Unable_to_load() As String
            Get
                Return ResourceManager.GetString("str_Unable_to_load", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Unable_to_load_any_SVG_files_from() As String
            Get
                Return ResourceManager.GetString("str_Unable_to_load_any_SVG_files_from", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Values() As String
            Get
                Return ResourceManager.GetString("str_Values", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Weight1() As String
            Get
                Return ResourceManager.GetString("str_Weight1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_mm() As String
            Get
                Return ResourceManager.GetString("str_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_number_space_unit() As String
            Get
                Return ResourceManager.GetString("str_number_space_unit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_parenthetic_textD() As String
            Get
                Return ResourceManager.GetString("str_parenthetic_textD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Energy_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Energy_span_span_width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width10() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width6() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Imperial_span_span_width7() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width10() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width6() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Metric_span_span_width7() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_Unit_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Unit_span_span_width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Bulk_energy() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Bulk_energy1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Energy() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Energy1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Energy2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Energy3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Energy3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Length() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Length1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Length2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Length3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Length3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Linear() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Linear1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Linear2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Linear2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Powder() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Powder1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Powder2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Powder3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Powder3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Specific5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Specific5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Value() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Value1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Value1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Velocity() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Velocity1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Velocity2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Velocity3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Velocity3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight2() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight3() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight4() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_span_width_span_span_width_Weight5() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Weight5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property calc_value_using_grid_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calc_value_using_grid_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property character_bold_small_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("character_bold_small_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property character_italic_small_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("character_italic_small_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property character_underline_small_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("character_underline_small_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property error_14x14() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("error_14x14", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fail_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fail_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property font_selected_color_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("font_selected_color_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pass_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pass_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property warning_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("warning_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property warning_small_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("warning_small_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property end_cap_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("end_cap_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property start_cap_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("start_cap_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
