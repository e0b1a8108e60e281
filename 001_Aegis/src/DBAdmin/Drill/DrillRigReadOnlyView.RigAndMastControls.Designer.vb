Namespace DBAdmin.Drill
Partial Class DrillRigReadOnlyView
    Inherits ChildFormSuperClass

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents IDTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CommentsTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents RigManufacturerTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigNameTextbox As CalteNor.Common.BindingComponents.NullStringTextbox
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RigPivotPointDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigLengthTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigLeftWallOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigPivotPointHeightTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigHeightTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents RigWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MaximumHoleLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RigRightWallOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents MastPivotOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MastLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MastWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MastRockDrillLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Private WithEvents UseFixedPivotsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
End Namespace
