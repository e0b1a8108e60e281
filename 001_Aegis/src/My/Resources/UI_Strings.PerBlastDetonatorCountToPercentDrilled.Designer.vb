Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_per_blast_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16432), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_explosivemass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16436), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrocktonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16440), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrockvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16444), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrockvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16448), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_oretonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16452), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_orevalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16456), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_orevolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16460), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16464), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_ringsinvolved() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16468), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnageenergyfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16472), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnagepowderfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16476), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnagepowderfactor_relativetoANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16480), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totaltonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16484), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totalvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16488), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totalvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16492), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumeenergyfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16496), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumepowderfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16500), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumepowderfactor_relativetoANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16504), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_diameter_table_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16508), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_diameter_table_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16512), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_explosive_table_weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16516), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16520), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16524), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_x() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16528), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16532), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_z() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16536), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16540), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_customformula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16544), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16548), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_distancetonextring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16552), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_distancetopreviousring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16556), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_drillid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16560), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_dump() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16564), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16568), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_results() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16572), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16576), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16580), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16584), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_holediameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16588), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_no_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16592), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16596), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_total() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16600), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_remaining() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16604), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_remaining_no_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16608), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16612), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16616), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencelineid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16620), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencex() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16624), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencey() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16628), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencez() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16632), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_ringid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16636), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_stopename() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16640), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_surveyedholecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16644), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_tons_remaining() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16648), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16652), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16656), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16660), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_uniquedetonatornames() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16664), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16668), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16672), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_customformula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16676), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16680), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_drillid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16684), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16688), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16692), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16696), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16700), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_referencelineid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16704), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_ringcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16708), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_surveyedholecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16712), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16716), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16720), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16724), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_blank() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16728), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_blastcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16732), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16736), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16740), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16744), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16748), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrocktonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16752), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrockvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16756), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrockvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16760), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16764), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_oretonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16768), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_orevalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16772), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_orevolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16776), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16780), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16784), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_ringcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16788), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_ringsetcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16792), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16796), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16800), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16804), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totaltonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16808), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16812), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16816), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_detonatorleglength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16820), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_distancetocollar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16824), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_unique_delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16828), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collarx() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16832), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collary() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16836), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collarz() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16840), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16844), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_explosiveweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16848), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16852), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16856), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16860), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_rod_count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16864), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_sequence() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16868), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_x() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16872), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16876), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_percent_dilution_by_volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16880), resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_Drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16884), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
