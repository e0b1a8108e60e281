Namespace DBAdmin.Drill
Partial Class DrillForm2
    Inherits ChildFormSuperClass
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit, ITabbedDocument, System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents EditDumpButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ApplyRotationLimitsGroupbox As CalteNor.Common.BindingComponents.CheckedGroupBox
    Friend WithEvents DeleteRotationButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EditRotationButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddNewRotationButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents RodCarouselCapacityTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents RodLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MastPivotOffsetTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MastRockDrillLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MastWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MastLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents DiametersContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigLengthTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RemoveSelectedBitDiameterButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddBitDiameterButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RotationLeftAngleLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RotationRightAngleLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents Label25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DumpForwardLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents DumpBackwardLimitTextbox As CalteNor.Common.BindingComponents.AngleDisplayTextbox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents RingCoordinateSystemControl1 As Aegis.Controls.RingCoordinateSystemControl
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TabPage8 As TabPage
    Friend WithEvents TabPage9 As TabPage
End Class
End Namespace
