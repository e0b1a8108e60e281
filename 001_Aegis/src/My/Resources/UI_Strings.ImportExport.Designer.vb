Namespace My.Resources

    ' Strings of the import, export, analysis and report screens, under plain keys.
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property String1113() As String
            Get
                Return ResourceManager.GetString("String1113", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property msg_Block_Model_Locked_X() As String
            Get
                Return ResourceManager.GetString("msg_Block_Model_Locked_X", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BlockModelAttributes() As String
            Get
                Return ResourceManager.GetString("str_BlockModelAttributes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_BlockModelPath() As String
            Get
                Return ResourceManager.GetString("str_BlockModelPath", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CalculationMode() As String
            Get
                Return ResourceManager.GetString("str_CalculationMode", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CurrentErrorMessage() As String
            Get
                Return ResourceManager.GetString("str_CurrentErrorMessage", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_DefaultDensity() As String
            Get
                Return ResourceManager.GetString("str_DefaultDensity", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Failed_to_add_some_report_items_to_the() As String
            Get
                Return ResourceManager.GetString("str_Failed_to_add_some_report_items_to_the", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filedoesntexist() As String
            Get
                Return ResourceManager.GetString("str_Filedoesntexist", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Filter_Name_Extension() As String
            Get
                Return ResourceManager.GetString("str_Filter_Name_Extension", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HighlightedObject() As String
            Get
                Return ResourceManager.GetString("str_HighlightedObject", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_InterleavePages() As String
            Get
                Return ResourceManager.GetString("str_InterleavePages", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Invalid_serialization_version() As String
            Get
                Return ResourceManager.GetString("str_Invalid_serialization_version", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Item3() As String
            Get
                Return ResourceManager.GetString("str_Item3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Landscape() As String
            Get
                Return ResourceManager.GetString("str_Landscape", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_LargeThumbnail() As String
            Get
                Return ResourceManager.GetString("str_LargeThumbnail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MeshAssignments() As String
            Get
                Return ResourceManager.GetString("str_MeshAssignments", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MissingWireframeHyperlink() As String
            Get
                Return ResourceManager.GetString("str_MissingWireframeHyperlink", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Papersize() As String
            Get
                Return ResourceManager.GetString("str_Papersize", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ReportSettings() As String
            Get
                Return ResourceManager.GetString("str_ReportSettings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Report_ID() As String
            Get
                Return ResourceManager.GetString("str_Report_ID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scale_Of_1_to_2() As String
            Get
                Return ResourceManager.GetString("str_Scale_Of_1_to_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedBlockModelAttributes() As String
            Get
                Return ResourceManager.GetString("str_SelectedBlockModelAttributes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_SelectedRings() As String
            Get
                Return ResourceManager.GetString("str_SelectedRings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_following_items_could_not_be_added_to_the_report() As String
            Get
                Return ResourceManager.GetString("str_The_following_items_could_not_be_added_to_the_report", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_specified_file_can_not_be_imported() As String
            Get
                Return ResourceManager.GetString("str_The_specified_file_can_not_be_imported", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_The_user_doesn_permission_to_modify() As String
            Get
                Return ResourceManager.GetString("str_The_user_doesn_permission_to_modify", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_This_Block_Model_appears_to_be_open() As String
            Get
                Return ResourceManager.GetString("str_This_Block_Model_appears_to_be_open", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Thumbnail() As String
            Get
                Return ResourceManager.GetString("str_Thumbnail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_UnitSymbol() As String
            Get
                Return ResourceManager.GetString("str_UnitSymbol", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_WireframeHelpHyperlink() As String
            Get
                Return ResourceManager.GetString("str_WireframeHelpHyperlink", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_X() As String
            Get
                Return ResourceManager.GetString("str_X", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Y() As String
            Get
                Return ResourceManager.GetString("str_Y", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_createringisosurface() As String
            Get
                Return ResourceManager.GetString("str_createringisosurface", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_empty_string() As String
            Get
                Return ResourceManager.GetString("str_empty_string", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_lblMixerBoundary_desc() As String
            Get
                Return ResourceManager.GetString("str_lblMixerBoundary_desc", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_show_hide_details() As String
            Get
                Return ResourceManager.GetString("str_show_hide_details", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property txtMalformedReportFileSection() As String
            Get
                Return ResourceManager.GetString("txtMalformedReportFileSection", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
