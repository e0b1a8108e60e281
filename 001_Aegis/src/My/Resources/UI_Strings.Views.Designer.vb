' Texts the views, charts and display settings call for.
Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property String3010() As String
            Get
                Return ResourceManager.GetString("String3010", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property font_MS_Shell_Dlg() As String
            Get
                Return ResourceManager.GetString("font_MS_Shell_Dlg", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ChargeDetail() As String
            Get
                Return ResourceManager.GetString("str_ChargeDetail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_HoleDetail() As String
            Get
                Return ResourceManager.GetString("str_HoleDetail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MaximumLimit() As String
            Get
                Return ResourceManager.GetString("str_MaximumLimit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_MinimumLimit() As String
            Get
                Return ResourceManager.GetString("str_MinimumLimit", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_StdDeviation() As String
            Get
                Return ResourceManager.GetString("str_StdDeviation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ThreeSigmaDeviation() As String
            Get
                Return ResourceManager.GetString("str_ThreeSigmaDeviation", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ShortPrefixLabel_Zero() As String
            Get
                Return ResourceManager.GetString("str_ShortPrefixLabel_Zero", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_columnsettings_displaymember_hierarchy_text() As String
            Get
                Return ResourceManager.GetString("str_columnsettings_displaymember_hierarchy_text", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_columnsettings_valuemember_tag() As String
            Get
                Return ResourceManager.GetString("str_columnsettings_valuemember_tag", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_mmFormat() As String
            Get
                Return ResourceManager.GetString("str_mmFormat", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ProEx_PropReflector_Invalid_Bind() As String
            Get
                Return ResourceManager.GetString("str_ProEx_PropReflector_Invalid_Bind", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
