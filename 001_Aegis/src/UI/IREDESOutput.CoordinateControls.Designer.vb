Namespace UI
Partial Class IREDESOutput
    Inherits System.Windows.Forms.Form

    Friend WithEvents TableLayoutPanel1 As CalteNor.Components.GradientTableLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RingCoordinateSystemGroupbox As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents YZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ZminusXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CSPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DrillDataGridControl As Stroma.Grid.GridControl
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ckbIncludeSurveyed As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SeparateSlotsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TransformCoordinatesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ConvertToImperialCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
End Namespace
