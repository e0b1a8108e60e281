Namespace DBAdmin.Drill
Partial Class DrillRigReadOnlyView
    Inherits ChildFormSuperClass
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit

    Private WithEvents FixedPivotsGroupbox As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents FixedPivotGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents GridColumn1 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn2 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn3 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private WithEvents RemoveFixedPivotButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NeutralPivotOffsetDistanceTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Private WithEvents AddFixedPivotButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DumpForwardLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents DumpBackwardLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ApplyRotationLimitsGroupbox As CalteNor.Common.BindingComponents.CheckedGroupBox
    Friend WithEvents TitleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RotationRightAngleLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RotationLeftAngleLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RodCarouselCapacityTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RemoveSelectedBitDiameterButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddBitDiameterButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BitDiameterGridControl As Stroma.Grid.GridControl
    Friend WithEvents RodLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RingCoordinateSystemControl1 As Aegis.Controls.RingCoordinateSystemControl
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_rotation As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_dump As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
