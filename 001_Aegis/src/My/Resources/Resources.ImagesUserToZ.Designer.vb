Option Strict Off
Option Explicit On

Imports Aegis
Imports System

Namespace My.Resources
Partial Module Resources
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property user_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("user_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property user_id() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("user_id", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property values_erase_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("values_erase_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_1_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_1_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_1_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_1_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_2_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_2_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_2_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_2_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_3_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_3_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_3_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_3_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_3d_window_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_3d_window_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_4_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_4_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_4_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_4_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_5_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_5_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_5_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_5_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_long_section_window_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_long_section_window_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_plan_window_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_plan_window_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_ring_window_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_ring_window_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_table_priming_points2_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_table_priming_points2_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_table_rings_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_table_rings_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property view_table_stope_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("view_table_stope_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property views_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("views_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_24x24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_24x24", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_40x40() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_40x40", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_64x64() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_64x64", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property warning_small_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning_small_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property waste_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("waste_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property waste_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("waste_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property waste_open_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("waste_open_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property weight_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("weight_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property weight_calculator_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("weight_calculator_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property window_aegis_spreadsheet_64x64() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("window_aegis_spreadsheet_64x64", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property window_spreadsheet_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("window_spreadsheet_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property window_spreadsheet_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("window_spreadsheet_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property wireframe_collection_folder_closed_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("wireframe_collection_folder_closed_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property wireframe_collection_folder_open_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("wireframe_collection_folder_open_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property Workflow_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Workflow_32x32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property Workflow_40x40() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Workflow_40x40", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property Workflow_40x401() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Workflow_40x401", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property Workflow_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Workflow_48x48", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_new_pattern() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_new_pattern", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_new_pattern_c() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_new_pattern_c", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_redesign() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_redesign", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_redesign_c() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_redesign_c", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_reflection() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_reflection", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_reflection_938x299() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_reflection_938x299", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property workflow_reflection_c() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("workflow_reflection_c", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property WorkflowWorkboock() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("WorkflowWorkboock", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XYL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XYL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XYL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XYL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XYR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XYR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XYR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XYR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XZL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XZL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XZL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XZL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XZR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XZR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property XZR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("XZR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YXL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YXL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YXL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YXL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YXR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YXR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YXR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YXR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YZL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YZL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YZL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YZL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YZR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YZR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property YZR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("YZR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property Z_X_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Z_X_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZminusX() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZminusX", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property zoom_fit_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("zoom_fit_16x16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZXL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZXL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZXL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZXL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZXR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZXR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZXR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZXR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZYL() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZYL", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZYL_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZYL_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZYR() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZYR", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend ReadOnly Property ZYR_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ZYR_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend Function AlwaysTrue() As Boolean
        Return True
    End Function
    
    Friend Function AlwaysFalse() As Boolean
        Return False
    End Function
End Module
End Namespace
