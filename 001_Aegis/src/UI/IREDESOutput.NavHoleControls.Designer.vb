Namespace UI
Partial Class IREDESOutput
    Inherits System.Windows.Forms.Form
    Implements System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents ReferenceLineOriginRadioButton As RadioButton
    Friend WithEvents DrillPivotOriginRadioButton As RadioButton
    Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BackSightLabelTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents NAVGradeLabelTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents FrontSiteLabelTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents NAVRefLabelTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents NAVHoleDiameterTextbox As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NAVHolesOriginLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NAVHolesOriginDropdown As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents IncludeNAVHolesCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SuperTabItem2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents RingTreeView As TreeView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PrefixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SuffixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents OutputFolderTextBox As TextBox
    Friend WithEvents Label2 As Label
End Class
End Namespace
