Option Strict On
Option Explicit On

Imports Aegis
Imports System

Namespace My.Resources
    
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3472), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3476), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3480), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3484), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_a_copy_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3488), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_a_copy_key_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3492), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_all_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3496), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_as_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3500), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_as_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3504), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_as_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3508), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_as_key_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3512), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_as_older_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3516), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Save_key_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3520), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_key_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3524), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveDatabase_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3528), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Scaled_Distance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3532), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scales_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3536), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scales_new_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3540), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3544), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3548), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3552), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_clone_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3556), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_clone_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3560), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_clone_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3564), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_costs_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3568), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_delete_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3572), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_delete_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3576), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_import_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3580), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_import_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3584), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_new_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3588), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_new_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3592), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_new_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3596), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_new_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3600), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scenario_properties_table_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3604), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property security_lock_dark_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3608), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property security_lock_gold_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3612), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property security_lock_gray_9x12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3616), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property security_lock_overlay_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3620), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property security_unlock_gold_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3624), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seismic_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3628), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seismic_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3632), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seismographs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3636), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seismographs_256x256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3640), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property select_all_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3644), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property select_invert_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3648), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property select_none_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3652), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sequence_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3656), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sequence_holes_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3660), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sequence_show_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3664), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sequence_show_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3668), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings_options_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3672), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings_options_24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3676), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings_options_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3680), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings_options_40x40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3684), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings_options_key_40x40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3688), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sheet_cross_reference_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3692), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sheet_cross_reference_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3696), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sheet_new_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3700), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sheet_new_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3704), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sheets_close_all_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3708), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shield_blue_contour_key() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3712), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property show_guides_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3716), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property show_guides_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3720), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_cost_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3724), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_deck_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3728), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_deck_delete_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3732), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3736), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3740), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_add_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3744), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_add_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3748), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_add_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3752), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_delete_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3756), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_edit_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3760), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_new_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3764), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_parameters_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3768), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_parameters_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3772), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_remove_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3776), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_remove_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3780), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slot_pattern_remove_key_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3784), ajh)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
