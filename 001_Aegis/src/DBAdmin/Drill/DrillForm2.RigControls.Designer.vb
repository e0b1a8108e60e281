Namespace DBAdmin.Drill
Partial Class DrillForm2
    Inherits ChildFormSuperClass

    Friend WithEvents DialogGradientPanel As CalteNor.Common.Components.GradientPanel
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigManufacturerTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BitDiameterGridControl As Stroma.Grid.GridControl
    Friend WithEvents Label23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CommentsTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents RigRightWallOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigLeftWallOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigPivotPointHeightTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MaximumHoleLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigHeightTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents DumpConventionCombobox As CalteNor.ResizableDropDownComboBox
    Friend WithEvents RotationConventionCombobox As CalteNor.ResizableDropDownComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents AddNewDumpButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DeleteDumpButton As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
