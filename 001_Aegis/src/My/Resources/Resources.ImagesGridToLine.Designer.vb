Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_major_lines_show_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_major_lines_show_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_major_lines_style_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_major_lines_style_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_minor_lines_40x40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_minor_lines_40x40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_minor_lines_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_minor_lines_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_minor_lines_show_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_minor_lines_show_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_minor_lines_style_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_minor_lines_style_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_snap_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_snap_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_view_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_view_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grid_view_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("grid_view_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property guides_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("guides_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hatch_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hatch_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hatch_color_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hatch_color_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("help_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("help_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("help_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_key_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("help_key_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_charged_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_charged_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_cost_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_cost_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_diameter_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_diameter_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_diameter_table_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_diameter_table_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hole_Labels_Show_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("Hole_Labels_Show_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_names_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_names_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hole_status_8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("hole_status_8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property host_rock_database_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("host_rock_database_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property host_rock_database_key_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("host_rock_database_key_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hyperbolic_20x20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("Hyperbolic_20x20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_from_csv_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_from_csv_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_from_csv_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_from_csv_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_grid_from_file_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_grid_from_file_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_into_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_into_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_table_from_file_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_table_from_file_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import_table_from_file_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("import_table_from_file_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_20x0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_20x0", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_40x40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_40x40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("info_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property internet_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("internet_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IREDES_export_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("IREDES_export_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IREDES_Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("IREDES_Logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_1028x1028() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_1028x1028", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_128x128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_128x128", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_256x256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_256x256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_key_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_key_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calmeZoLicensing_key_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("calmeZoLicensing_key_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property item_disable_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("item_disable_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property item_enable_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("item_enable_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property item_hide_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("item_hide_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property item_hide_key_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("item_hide_key_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property item_show_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("item_show_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_20x20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_20x20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_add_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_add_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_add_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_add_key_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_apply_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_apply_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_remove_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_remove_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key_vertical_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("key_vertical_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Knowledgebase_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("Knowledgebase_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Knowledgebase_40x40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("Knowledgebase_40x40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Knowledgebase_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("Knowledgebase_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lab_beaker_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("lab_beaker_48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property line_arrow_item_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("line_arrow_item_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property line_double_arrow_item_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("line_double_arrow_item_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property line_item_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("line_item_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property line_style_64x64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.Aegis.My.Resources.ResourceManager.GetObject("line_style_64x64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
