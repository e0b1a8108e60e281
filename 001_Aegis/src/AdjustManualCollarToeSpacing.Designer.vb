<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdjustManualCollarToeSpacing
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdjustManualCollarToeSpacing))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ManualChargeToeAndCollarSpacingCheckBox = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.chargeCollarSpacingUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.chargeToeSpacingUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx1.Controls.Add(Me.ManualChargeToeAndCollarSpacingCheckBox)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.LabelX5)
        Me.PanelEx1.Controls.Add(Me.LabelX6)
        Me.PanelEx1.Controls.Add(Me.chargeCollarSpacingUnitNumericDisplayTextbox)
        Me.PanelEx1.Controls.Add(Me.chargeToeSpacingUnitNumericDisplayTextbox)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'ManualChargeToeAndCollarSpacingCheckBox
        '
        resources.ApplyResources(Me.ManualChargeToeAndCollarSpacingCheckBox, "ManualChargeToeAndCollarSpacingCheckBox")
        Me.ManualChargeToeAndCollarSpacingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManualChargeToeAndCollarSpacingCheckBox.Name = "ManualChargeToeAndCollarSpacingCheckBox"
        Me.ManualChargeToeAndCollarSpacingCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'chargeCollarSpacingUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.chargeCollarSpacingUnitNumericDisplayTextbox, "chargeCollarSpacingUnitNumericDisplayTextbox")
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.IsEditable = True
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.Name = "chargeCollarSpacingUnitNumericDisplayTextbox"
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.Units = Nothing
        Me.chargeCollarSpacingUnitNumericDisplayTextbox.Value = 0.0R
        '
        'chargeToeSpacingUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.chargeToeSpacingUnitNumericDisplayTextbox, "chargeToeSpacingUnitNumericDisplayTextbox")
        Me.chargeToeSpacingUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.chargeToeSpacingUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.chargeToeSpacingUnitNumericDisplayTextbox.IsEditable = True
        Me.chargeToeSpacingUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.chargeToeSpacingUnitNumericDisplayTextbox.Name = "chargeToeSpacingUnitNumericDisplayTextbox"
        Me.chargeToeSpacingUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.chargeToeSpacingUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.chargeToeSpacingUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.chargeToeSpacingUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.chargeToeSpacingUnitNumericDisplayTextbox.Units = Nothing
        Me.chargeToeSpacingUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'AdjustManualCollarToeSpacing
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdjustManualCollarToeSpacing"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ManualChargeToeAndCollarSpacingCheckBox As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chargeCollarSpacingUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents chargeToeSpacingUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
End Class
