<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplitCharge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplitCharge))
        Me.StemmingLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ApplyToAllHolesCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.DistanceFromCollarTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StemmingLengthTextbox
        '
        resources.ApplyResources(Me.StemmingLengthTextbox, "StemmingLengthTextbox")
        Me.StemmingLengthTextbox.DefaultUnit = "DefaultUnit"
        Me.StemmingLengthTextbox.DisplayBaseUnits = True
        Me.StemmingLengthTextbox.IsEditable = True
        Me.StemmingLengthTextbox.MinMaxCompare = Nothing
        Me.StemmingLengthTextbox.Name = "StemmingLengthTextbox"
        Me.StemmingLengthTextbox.NumericTextBoxWidth = 55
        Me.StemmingLengthTextbox.RoundingProvider = Nothing
        Me.StemmingLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StemmingLengthTextbox.TextboxEnabled = True
        Me.StemmingLengthTextbox.Units = Nothing
        Me.StemmingLengthTextbox.Value = 0R
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.ApplyToAllHolesCheckbox)
        Me.PanelEx1.Controls.Add(Me.DistanceFromCollarTextbox)
        Me.PanelEx1.Controls.Add(Me.StemmingLengthTextbox)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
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
        'ApplyToAllHolesCheckbox
        '
        resources.ApplyResources(Me.ApplyToAllHolesCheckbox, "ApplyToAllHolesCheckbox")
        Me.ApplyToAllHolesCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ApplyToAllHolesCheckbox.Name = "ApplyToAllHolesCheckbox"
        Me.ApplyToAllHolesCheckbox.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'DistanceFromCollarTextbox
        '
        resources.ApplyResources(Me.DistanceFromCollarTextbox, "DistanceFromCollarTextbox")
        Me.DistanceFromCollarTextbox.DefaultUnit = "DefaultUnit"
        Me.DistanceFromCollarTextbox.DisplayBaseUnits = True
        Me.DistanceFromCollarTextbox.IsEditable = True
        Me.DistanceFromCollarTextbox.MinMaxCompare = Nothing
        Me.DistanceFromCollarTextbox.Name = "DistanceFromCollarTextbox"
        Me.DistanceFromCollarTextbox.NumericTextBoxWidth = 55
        Me.DistanceFromCollarTextbox.RoundingProvider = Nothing
        Me.DistanceFromCollarTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.DistanceFromCollarTextbox.Units = Nothing
        Me.DistanceFromCollarTextbox.Values = Nothing
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'SplitCharge
        '
        Me.AcceptButton = Me.OkButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SpacingDialog"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StemmingLengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DistanceFromCollarTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox
    Friend WithEvents ApplyToAllHolesCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
