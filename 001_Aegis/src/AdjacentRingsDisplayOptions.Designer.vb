<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdjacentRingsDisplayOptions
    Inherits Aegis.ChildFormSuperClass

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
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdjacentRingsDisplayOptions))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.HoleColorDropdown = New CalteNor.CustomColorPickerButton()
        Me.HoleOpacityNUD = New DevComponents.Editors.IntegerInput()
        Me.HoleLineStyleDropdown = New Aegis.DashStyleComboBox()
        Me.RingToleranceTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.HoleScaleTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkHoleLabel = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelEx1.SuspendLayout()
        CType(Me.HoleOpacityNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.chkHoleLabel)
        Me.PanelEx1.Controls.Add(Me.Label1)
        Me.PanelEx1.Controls.Add(Me.HoleColorDropdown)
        Me.PanelEx1.Controls.Add(Me.HoleOpacityNUD)
        Me.PanelEx1.Controls.Add(Me.HoleLineStyleDropdown)
        Me.PanelEx1.Controls.Add(Me.RingToleranceTextbox)
        Me.PanelEx1.Controls.Add(Me.Label8)
        Me.PanelEx1.Controls.Add(Me.HoleScaleTextbox)
        Me.PanelEx1.Controls.Add(Me.Label7)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.Label10)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.Controls.Add(Me.Label5)
        Me.PanelEx1.Controls.Add(Me.Label6)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'HoleColorDropdown
        '
        Me.HoleColorDropdown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HoleColorDropdown.AllowNoColor = False
        Me.HoleColorDropdown.ColorIndicatorPadding = 4
        Me.HoleColorDropdown.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.HoleColorDropdown.FocusCuesEnabled = False
        Me.HoleColorDropdown.Image = CType(resources.GetObject("HoleColorDropdown.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.HoleColorDropdown, "HoleColorDropdown")
        Me.HoleColorDropdown.Name = "HoleColorDropdown"
        Me.HoleColorDropdown.SelectedColor = System.Drawing.Color.Transparent
        Me.HoleColorDropdown.ShowTransparencyOptions = False
        Me.HoleColorDropdown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'HoleOpacityNUD
        '
        Me.HoleOpacityNUD.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.HoleOpacityNUD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HoleOpacityNUD.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.HoleOpacityNUD.Increment = 5
        resources.ApplyResources(Me.HoleOpacityNUD, "HoleOpacityNUD")
        Me.HoleOpacityNUD.MaxValue = 100
        Me.HoleOpacityNUD.MinValue = 10
        Me.HoleOpacityNUD.Name = "HoleOpacityNUD"
        Me.HoleOpacityNUD.ShowUpDown = True
        Me.HoleOpacityNUD.Value = 100
        '
        'HoleLineStyleDropdown
        '
        Me.HoleLineStyleDropdown.AllowNullDash = False
        resources.ApplyResources(Me.HoleLineStyleDropdown, "HoleLineStyleDropdown")
        Me.HoleLineStyleDropdown.AutoItemHeight = False
        Me.HoleLineStyleDropdown.DisplayMember = "Text"
        Me.HoleLineStyleDropdown.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HoleLineStyleDropdown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HoleLineStyleDropdown.DropDownWidth = 150
        Me.HoleLineStyleDropdown.FormattingEnabled = True
        Me.HoleLineStyleDropdown.ItemPadding = 2
        Me.HoleLineStyleDropdown.Name = "HoleLineStyleDropdown"
        Me.HoleLineStyleDropdown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'RingToleranceTextbox
        '
        resources.ApplyResources(Me.RingToleranceTextbox, "RingToleranceTextbox")
        Me.RingToleranceTextbox.DefaultUnit = "mm"
        Me.RingToleranceTextbox.DisplayBaseUnits = True
        Me.RingToleranceTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = System.Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = System.Double.MinValue
        Me.RingToleranceTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.RingToleranceTextbox.Name = "RingToleranceTextbox"
        Me.RingToleranceTextbox.NumericTextBoxWidth = 55
        Me.RingToleranceTextbox.RoundingProvider = Nothing
        Me.RingToleranceTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.RingToleranceTextbox.TextboxEnabled = True
        Me.RingToleranceTextbox.Units = Nothing
        Me.RingToleranceTextbox.Value = 0.0R
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'HoleScaleTextbox
        '
        resources.ApplyResources(Me.HoleScaleTextbox, "HoleScaleTextbox")
        Me.HoleScaleTextbox.DefaultUnit = ""
        Me.HoleScaleTextbox.DisplayBaseUnits = True
        Me.HoleScaleTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = System.Double.MaxValue
        DoubleMinMaxComparer2.MinimumValue = System.Double.MinValue
        Me.HoleScaleTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.HoleScaleTextbox.Name = "HoleScaleTextbox"
        Me.HoleScaleTextbox.NumericTextBoxWidth = 55
        Me.HoleScaleTextbox.RoundingProvider = Nothing
        Me.HoleScaleTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.HoleScaleTextbox.TextboxEnabled = True
        Me.HoleScaleTextbox.Units = Nothing
        Me.HoleScaleTextbox.Value = 0.0R
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'chkHoleLabel
        '
        Me.chkHoleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkHoleLabel, "chkHoleLabel")
        Me.chkHoleLabel.Name = "chkHoleLabel"
        Me.chkHoleLabel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'AdjacentRingsDisplayOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdjacentRingsDisplayOptions"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.HoleOpacityNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents HoleScaleTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RingToleranceTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents HoleLineStyleDropdown As Aegis.DashStyleComboBox
    Friend WithEvents HoleOpacityNUD As DevComponents.Editors.IntegerInput
    Friend WithEvents HoleColorDropdown As CalteNor.CustomColorPickerButton
    Friend WithEvents chkHoleLabel As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
