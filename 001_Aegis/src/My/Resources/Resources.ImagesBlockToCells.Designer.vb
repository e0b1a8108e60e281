Imports Aegis
Namespace My.Resources
Partial Friend Module Resources

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_evaluation_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_evaluation_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_evaluation_key_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_evaluation_key_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_import_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_import_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_import_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_import_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_import_key_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_import_key_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_mesh_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_mesh_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property block_model_mesh_64x64() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("block_model_mesh_64x64", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Borrow_Licenses_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Borrow_Licenses_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Borrow_Licenses_key_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Borrow_Licenses_key_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property boundary_define_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("boundary_define_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_40x40() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_40x40", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_48x481() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_48x481", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_48x482() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_48x482", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Break_54x54() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("Break_54x54", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_project_key_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_project_key_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_radius_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_radius_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_change_explosive_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_change_explosive_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_design_new_pattern_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_design_new_pattern_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_design_pattern_64x64() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_design_pattern_64x64", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_design_pattern_for_new_explosive_64x64() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_design_pattern_for_new_explosive_64x64", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_new_explosive_32x32b() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_new_explosive_32x32b", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_study_new_pattern_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_study_new_pattern_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_workbook_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_workbook_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_workbook_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_workbook_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_workbook_key_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_workbook_key_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property break_workbook_locked_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("break_workbook_locked_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property BreakProject() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("BreakProject", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property BreakProject1() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("BreakProject1", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property burden_distance_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("burden_distance_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_40x40() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_40x40", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_loglog_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_loglog_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_small_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_small_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_value_using_grid_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_value_using_grid_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calc_value_using_grid_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calc_value_using_grid_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_workbook_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_workbook_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_workbook_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_workbook_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_workbook_locked_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_workbook_locked_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_workbook_open_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_workbook_open_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calculator_workbook_open_48x48() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calculator_workbook_open_48x48", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calendar_64x64() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calendar_64x64", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property calendar_selection_day() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("calendar_selection_day", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cell_erase_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cell_erase_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_delete_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_delete_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_delete_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_delete_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_erase_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_erase_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_hide_40x40() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_hide_40x40", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_insert_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_insert_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_insert_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_insert_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_left_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_left_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_left_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_left_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_right_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_right_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_column_right_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_column_right_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_erase_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_erase_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_erase_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_erase_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_erase_disabled_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_erase_disabled_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_highlight_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_highlight_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_item_hide_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_item_hide_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_add_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_add_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_add_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_add_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_clear_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_clear_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_delete_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_delete_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_delete_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_delete_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_delete_cost_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_delete_cost_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_down_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_down_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_down_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_down_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_duplicate8_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_duplicate8_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_error_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_error_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_error_24x24() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_error_24x24", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_group_24x24() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_group_24x24", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_hide_40x40() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_hide_40x40", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_insert_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_insert_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_insert_32x32() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_insert_32x32", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_new_cost() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_new_cost", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_new_from_list_16x16() As Global.System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("cells_row_new_from_list_16x16", resourceCulture), Global.System.Drawing.Bitmap)
        End Get
    End Property
End Module
End Namespace
