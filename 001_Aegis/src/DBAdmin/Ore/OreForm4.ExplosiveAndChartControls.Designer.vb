Namespace DBAdmin.Ore
Partial Class OreForm4
    Inherits ChildFormSuperClass
    Implements ITabbedDocument, System.ComponentModel.INotifyPropertyChanged, UUBase.Common.Math.Units.IBaseOrTargetUnit

    Friend WithEvents VDChartControl As DevComponents.DotNetBar.Charts.ChartControl
    Friend WithEvents FlickerFreeGroupbox6 As CalteNor.Common.Components.FlickerFreeGroupbox
    Friend WithEvents ExplosiveTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ComboBoxExplosiveManufacturer As CalteNor.AegisComboBox
    Friend WithEvents Label25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label41 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxChooseExplosiveAlias As CalteNor.AegisComboBox
    Friend WithEvents Label35 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxChooseExplosive As CalteNor.AegisComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DetonationPressureMaxVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label44 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetonationPressureDesignTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label43 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetonationPressureMinVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label42 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReactionExtentTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label36 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BulkInternalEnergyDesignTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label37 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BulkInternalEnergyMaxVelocityTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents BulkInternalEnergyMinVelocityTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label38 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label39 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents MaximumDiameterVelocityTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label45 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaximumManufacturedDiameterTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label46 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SampleVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents FullyCoupledChargeDiameterTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label47 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label48 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupBoxCriticalCharacteristics As System.Windows.Forms.GroupBox
    Friend WithEvents Label49 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label50 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MinimumDiameterVelocityTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents MinimumManufacturedDiameterTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents RelativeBulkStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label51 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents ExplosiveIDTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents ThermochemicalEnergyTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ExplosiveDensityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label52 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label53 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label54 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RelativeWeightStrengthTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox

End Class
End Namespace
