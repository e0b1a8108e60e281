Option Strict On
Option Explicit On
Option Infer Off

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_add_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_add_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_add_16x161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_add_16x161", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_add_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_add_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_cost_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_cost_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_add_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_add_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_info_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_info_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_key_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_key_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_open_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_open_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_open_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_open_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_database_open5_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_database_open5_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_small_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_small_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explosive_table_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("explosive_table_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property exponential_equation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("exponential_equation", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_documents_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_documents_24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_grid_to_file_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_grid_to_file_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_tab_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_tab_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_tab_to_clipboard_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_tab_to_clipboard_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_tab_to_csv_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_tab_to_csv_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_tab_to_excel_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_tab_to_excel_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_table_to_file_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_table_to_file_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_table_to_file_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_table_to_file_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_to_csv_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_to_csv_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_to_csv_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_to_csv_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_to_database_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_to_database_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_to_excel_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_to_excel_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export_to_text_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("export_to_text_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property extend_polyline_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("extend_polyline_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("eye_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("eye_24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property favorite_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("favorite_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_add_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_add_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_add_locked_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_add_locked_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_delete_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_delete_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_delete_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_delete_key_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_delete_locked_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_delete_locked_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_locked_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_locked_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_mesh_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_mesh_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_mesh_locked_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_mesh_locked_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_mesh_new_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_mesh_new_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_view_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_view_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property field_view_locked_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("field_view_locked_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property filter_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("filter_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property filter_small_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("filter_small_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fixed_pivots_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("fixed_pivots_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fixed_pivots_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("fixed_pivots_24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fixed_pivots_400x300() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("fixed_pivots_400x300", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fixed_pivots_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("fixed_pivots_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flip_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("flip_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_add_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_add_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_add_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_add_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_closed_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_closed_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_export_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_export_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_open_import_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("folder_open_import_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property font_grow_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("font_grow_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property font_selected_color_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("font_selected_color_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property font_shrink_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("font_shrink_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property font_style_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("font_style_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property formula_20x105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("formula_20x105", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property formula_32x155() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("formula_32x155", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property formula_attenuation_129x36() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("formula_attenuation_129x36", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property formula_attenuation_86x14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("formula_attenuation_86x14", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property function_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("function_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gauge_dial_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("gauge_dial_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_automatic_steps_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_automatic_steps_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_axis_lines_show_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_axis_lines_show_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_axis_lines_style_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_axis_lines_style_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_elevation_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_elevation_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_labels_show_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_labels_show_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_major_lines_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_major_lines_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
