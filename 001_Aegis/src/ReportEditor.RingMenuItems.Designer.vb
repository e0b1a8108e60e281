Partial Class ReportEditor
    Inherits ChildFormSuperClass

    Friend WithEvents btn_detonator_by_leg_length_and_delay_rs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_ring_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_explosive_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_primer_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ringset_detonator_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_ring As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_block_model_evaluation_results As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_diameter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_explosive As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_ring_azimuth As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_r_primer_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem7 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_r_detonator_by_leg_length As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_detonator_by_leg_length_and_delay_ring As DevComponents.DotNetBar.ButtonItem

End Class
