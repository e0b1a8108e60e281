Namespace My.Resources

    ' Strings of the ring-design, mesh-tool, timing and other forms, under plain keys.
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property Plane_DefautName() As String
            Get
                Return ResourceManager.GetString("Plane_DefautName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Polyline_DefautName() As String
            Get
                Return ResourceManager.GetString("Polyline_DefautName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Click_Repeatedly_to_Define_Polyline_Double_Click_to_Stop() As String
            Get
                Return ResourceManager.GetString("str_Click_Repeatedly_to_Define_Polyline_Double_Click_to_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Str_expected_1_entity_exception() As String
            Get
                Return ResourceManager.GetString("Str_expected_1_entity_exception", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Multi_selection_csv() As String
            Get
                Return ResourceManager.GetString("Multi_selection_csv", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_needs_blasts_on_both_sides() As String
            Get
                Return ResourceManager.GetString("str_Comparison_needs_blasts_on_both_sides", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_resolution_must_be_positive() As String
            Get
                Return ResourceManager.GetString("str_Comparison_resolution_must_be_positive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_needs_a_break_on_both_sides() As String
            Get
                Return ResourceManager.GetString("str_Comparison_needs_a_break_on_both_sides", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_building_grids() As String
            Get
                Return ResourceManager.GetString("str_Comparison_building_grids", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Comparison_comparing() As String
            Get
                Return ResourceManager.GetString("str_Comparison_comparing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Voxel_edge_length_must_be_positive() As String
            Get
                Return ResourceManager.GetString("str_Voxel_edge_length_must_be_positive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Voxelizing_mesh() As String
            Get
                Return ResourceManager.GetString("str_Voxelizing_mesh", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Meshing_voxels() As String
            Get
                Return ResourceManager.GetString("str_Meshing_voxels", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Scenario_Properties() As String
            Get
                Return ResourceManager.GetString("Scenario_Properties", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Ore() As String
            Get
                Return ResourceManager.GetString("Ore", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LightTableProperty_NoColor() As String
            Get
                Return ResourceManager.GetString("LightTableProperty_NoColor", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
