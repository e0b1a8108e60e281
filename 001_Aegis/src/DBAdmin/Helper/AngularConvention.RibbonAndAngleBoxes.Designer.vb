Namespace DBAdmin.Helper
Partial Class AngularConvention
    Inherits ChildFormSuperClass

    Private WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar

    Private WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonSendToPrinter As DevComponents.DotNetBar.ButtonItem

    Private WithEvents ButtonCopyClipboard As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ImportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GradientPanel1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents NameTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_2a28f677_f3df_4cd1_b786_e6dc41d7d9d2 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_cbfdf17d_d7ad_49da_b090_fe88aa578f6a As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_4a3fabd9_855b_445d_a33e_0cbac18d065f As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox16 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox8 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox17 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents NorthEastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents SuffixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents ValueTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents PrefixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox16 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox31 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox32 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox33 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox17 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox34 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NorthWestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents NumericTextBox14 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox27 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox28 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox29 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox15 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox30 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents WestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents NumericTextBox12 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox23 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox24 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox25 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox13 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox26 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SouthAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents NumericTextBox7 As CalteNor.Common.BindingComponents.NumericTextBox
End Class
End Namespace
