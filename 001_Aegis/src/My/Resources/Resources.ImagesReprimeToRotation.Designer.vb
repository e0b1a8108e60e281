Imports Aegis
Namespace My.Resources

    Partial Friend Module Resources

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reprime_new_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3160), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reprime_new_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3164), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reset_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3168), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reset_empty_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3172), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property restore_tabs_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3176), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Return_Licenses_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3180), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Return_Licenses_key_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3184), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Blast_Isosurface_1_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3188), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Blast_Isosurface_1_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3192), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Conact_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3196), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_SlotPosition_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3200), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Stope_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3204), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Void_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3208), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Resources_Fragmentation_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3212), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ribbon_title_for_chinese16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3216), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Extrude_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3220), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Extrude_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3224), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Ore_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3228), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Ore_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3232), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Stope_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3236), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Stope_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3240), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Void_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3244), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Void_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3248), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3252), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3256), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3260), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_left_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3264), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_right_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3268), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_adjacent_holes_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3272), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_blast_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3276), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_collection_closed_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3280), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_collection_open_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3284), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_costs_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3288), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_delete_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3292), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_delete_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3296), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_information_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3300), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_locked_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3304), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_manual_changes_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3308), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_rename_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3312), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_rename_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3316), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_table_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3320), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_upholes_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3324), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_view_item2_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3328), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_warning_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3332), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_delete_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3336), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_move_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3340), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_rename_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3344), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_rename_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3348), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3352), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3356), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_adjacent_rings_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3360), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_costs_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3364), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3368), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3372), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3376), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_information_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3380), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_lock_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3384), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_lock_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3388), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3392), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3396), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3400), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_settings_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3404), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_table_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3408), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset2_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3412), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3416), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3420), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3424), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_add_20x20 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3428), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_add_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3432), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3436), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_open_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3440), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_open_2_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3444), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotate_ccw_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3448), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotate_cw_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3452), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3456), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_down As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3460), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_up As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3464), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention2 As System.Drawing.Bitmap
            Get
                Dim obj As Object = axee.GetObject(k.agb.awqd(3468), ajh)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
