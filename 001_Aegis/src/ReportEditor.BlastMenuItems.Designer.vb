Partial Class ReportEditor
    Inherits ChildFormSuperClass

    Friend WithEvents mi_ring_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_context_hole_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_explosive_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_primer_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_detonator_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_blast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_sequence_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_weight_per_delay_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_explosive_summary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blastPlanView As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_plan_view_blast_timing As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_view_by_index_blast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_blast_primer_count As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem11 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_detonator_by_leg_length As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_detonator_by_leg_length_and_delay As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_costs As DevComponents.DotNetBar.ButtonItem
End Class
