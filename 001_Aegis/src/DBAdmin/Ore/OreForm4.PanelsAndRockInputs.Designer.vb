Namespace DBAdmin.Ore
Partial Class OreForm4
    Inherits Aegis.ChildFormSuperClass

    Friend WithEvents Label55 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label56 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonCancelExplosive As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOKExplosive As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label33 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents BasicGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents panel_strength As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents panel_general As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents panel_geology As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DataSourceTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label28 As DevComponents.DotNetBar.LabelX
    Friend WithEvents AliasTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CommentsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DialogPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_facture_index As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_poisson_ratio As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_shear_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_bulk_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_youngs_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_jrc As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rqd As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rmr As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_block_size_variance As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_insitu_block_size As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_specific_density As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_pwave As CalteNor.DoubleUnitInputDataSet
End Class
End Namespace
