Option Strict On
Option Explicit On

Imports Aegis
Namespace My.Resources
Partial Module Resources
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_new_from_project_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(632), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_remove_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(636), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_up_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(640), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_up_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(644), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_warning_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(648), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property cells_row_warning_24x24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(652), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property character_bold_small_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(656), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property character_italic_small_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(660), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property character_strikethrough_small_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(664), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property character_underline_small_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(668), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(672), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_cut_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(676), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_delete_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(680), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_grid2_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(684), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_new_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(688), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_properties_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(692), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_refresh_16x15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(696), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charge_select_16x15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(700), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property chart_copy_loglog_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(704), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property chart_hyperbolic_20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(708), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property chart_print_loglog_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(712), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property chart_reflection_20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(716), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Chart16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(720), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charts_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(724), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property charts_line_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(728), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property check_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(732), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property check_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(736), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property checkbox_checked_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(740), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property checkbox_unchecked_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(744), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property checkmark_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(748), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property checkmark_20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(752), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property checkmark_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(756), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_1_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(760), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_1_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(764), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_2_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(768), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_2_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(772), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_3_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(776), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_3_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(780), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_4_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(784), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_4_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(788), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_5_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(792), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_5_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(796), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_6_number_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(800), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property circle_6_number_disabled_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(804), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Clean() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(808), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property Clean_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(812), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(816), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(820), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_csv_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(824), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_csv_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(828), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_data_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(832), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_link_24x24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(836), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_ringplane_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(840), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_ringplane_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(844), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_table_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(848), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_copy_tsv_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(852), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_csv_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(856), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_cut() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(860), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_cut_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(864), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_cut_disabled_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(868), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_excel_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(872), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_key_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(876), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(880), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(884), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_24x24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(888), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_32x23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(892), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_40x40() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(896), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(900), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_64x46() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(904), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_disabled_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(908), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property clipboard_paste_multipage_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(912), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property close_window_24x24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(916), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property close_window_32x32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(920), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CNRS_NewStope_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(924), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property CNRS_Offset_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(928), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property color_swatch_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(932), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property color_swatch_20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(936), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property color_swatch_48x48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(940), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''   Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property comment_16x16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(944), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
End Module
End Namespace
