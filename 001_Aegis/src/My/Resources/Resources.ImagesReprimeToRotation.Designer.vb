Imports Aegis
Namespace My.Resources

    Partial Friend Module Resources

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reprime_new_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3160), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reprime_new_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3164), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reset_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3168), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property reset_empty_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3172), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property restore_tabs_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3176), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Return_Licenses_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3180), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Return_Licenses_key_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3184), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Blast_Isosurface_1_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3188), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Blast_Isosurface_1_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3192), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Conact_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3196), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_SlotPosition_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3200), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Stope_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3204), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Main_Wireframes_Void_40x40 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3208), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Resources_Fragmentation_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3212), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ribbon_title_for_chinese16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3216), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Extrude_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3220), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Extrude_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3224), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Ore_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3228), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Ore_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3232), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Stope_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3236), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Stope_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3240), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Void_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3244), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property Ribbon_Wireframe_Select_Void_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3248), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3252), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3256), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3260), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_left_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3264), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_add_right_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3268), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_adjacent_holes_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3272), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_blast_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3276), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_collection_closed_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3280), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_collection_open_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3284), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_costs_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3288), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_delete_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3292), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_delete_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3296), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_information_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3300), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_locked_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3304), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_manual_changes_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3308), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_rename_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3312), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_rename_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3316), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_table_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3320), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_upholes_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3324), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_view_item2_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3328), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ring_warning_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3332), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_delete_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3336), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_move_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3340), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_rename_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3344), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rings_rename_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3348), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3352), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3356), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_adjacent_rings_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3360), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_costs_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3364), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3368), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3372), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_delete_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3376), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_information_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3380), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_lock_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3384), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_lock_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3388), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3392), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3396), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_new_key_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3400), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_settings_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3404), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset_table_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3408), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property ringset2_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3412), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3416), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3420), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3424), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_add_20x20 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3428), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_add_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3432), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_key_48x48 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3436), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_open_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3440), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rock_database_open_2_32x32 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3444), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotate_ccw_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3448), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotate_cw_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3452), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_16x16 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3456), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_down As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3460), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention_up As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3464), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property rotation_convention2 As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(k.agb.awqd(3468), resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
