Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_per_blast_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16432), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_explosivemass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16436), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrocktonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16440), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrockvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16444), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_hostrockvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16448), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_oretonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16452), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_orevalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16456), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_orevolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16460), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16464), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_ringsinvolved() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16468), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnageenergyfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16472), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnagepowderfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16476), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_tonnagepowderfactor_relativetoANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16480), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totaltonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16484), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totalvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16488), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_totalvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16492), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumeenergyfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16496), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumepowderfactor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16500), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_blast_table_volumepowderfactor_relativetoANFO() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16504), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_diameter_table_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16508), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_diameter_table_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16512), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_explosive_table_weight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16516), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_azimuth() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16520), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16524), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_x() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16528), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16532), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_centroid_collar_z() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16536), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16540), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_customformula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16544), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16548), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_distancetonextring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16552), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_distancetopreviousring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16556), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_drillid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16560), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_dump() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16564), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_density() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16568), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_results() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16572), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16576), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_evaluation_volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16580), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16584), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_holediameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16588), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_no_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16592), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16596), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_drilled_total() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16600), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_remaining() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16604), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_length_remaining_no_slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16608), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16612), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16616), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencelineid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16620), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencex() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16624), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencey() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16628), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_referencez() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16632), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_ringid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16636), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_stopename() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16640), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_surveyedholecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16644), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_tons_remaining() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16648), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16652), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16656), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16660), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ring_table_uniquedetonatornames() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16664), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16668), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16672), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_customformula() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16676), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16680), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_drillid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16684), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16688), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16692), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16696), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16700), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_referencelineid() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16704), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_ringcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16708), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_surveyedholecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16712), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16716), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16720), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_ringset_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16724), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_blank() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16728), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_blastcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16732), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_breakthroughcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16736), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_chargecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16740), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_detonatorcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16744), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_holecount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16748), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrocktonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16752), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrockvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16756), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_hostrockvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16760), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16764), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_oretonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16768), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_orevalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16772), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_orevolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16776), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_pivotcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16780), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_primercount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16784), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_ringcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16788), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_ringsetcount() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16792), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalchargelength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16796), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalchargeweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16800), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totallengthdrilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16804), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totaltonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16808), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalvalue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16812), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_scenario_table_totalvolume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16816), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_detonatorleglength() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16820), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_distancetocollar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16824), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_sequence_table_unique_delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16828), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collarx() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16832), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collary() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16836), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_collarz() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16840), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16844), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_explosiveweight() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16848), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_id() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16852), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_length() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16856), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_loaded() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16860), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_rod_count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16864), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_sequence() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16868), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_x() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16872), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_per_slot_hole_table_y() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16876), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_percent_dilution_by_volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16880), bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Percent_Drilled() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(16884), bzz)
            End Get
        End Property
    End Class
End Namespace
