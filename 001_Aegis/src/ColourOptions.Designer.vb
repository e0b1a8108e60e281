<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColourOptions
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

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OpacityInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HoleScaleTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents HoleLineStyleComboBox As DashStyleComboBox
    Friend WithEvents HoleColorComboBox As CalteNor.CustomColorPickerButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColourOptions))
        Dim DoubleKeyPressEventHandler1 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler1 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler1 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.HoleColorComboBox = New CalteNor.CustomColorPickerButton()
        Me.HoleLineStyleComboBox = New DashStyleComboBox()
        Me.HoleScaleTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.OpacityInput = New DevComponents.Editors.IntegerInput()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        CType(Me.OpacityInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.ButtonCancel)
        Me.PanelEx1.Controls.Add(Me.ButtonOK)
        Me.PanelEx1.Controls.Add(Me.GroupPanel5)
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
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'GroupPanel5
        '
        resources.ApplyResources(Me.GroupPanel5, "GroupPanel5")
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel5.Controls.Add(Me.HoleColorComboBox)
        Me.GroupPanel5.Controls.Add(Me.HoleLineStyleComboBox)
        Me.GroupPanel5.Controls.Add(Me.HoleScaleTextBox)
        Me.GroupPanel5.Controls.Add(Me.OpacityInput)
        Me.GroupPanel5.Controls.Add(Me.LabelX1)
        Me.GroupPanel5.Controls.Add(Me.LabelX12)
        Me.GroupPanel5.Controls.Add(Me.LabelX11)
        Me.GroupPanel5.Controls.Add(Me.LabelX10)
        Me.GroupPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Name = "GroupPanel5"
        '
        '
        '
        Me.GroupPanel5.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 4
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'HoleColorComboBox
        '
        resources.ApplyResources(Me.HoleColorComboBox, "HoleColorComboBox")
        Me.HoleColorComboBox.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HoleColorComboBox.AllowNoColor = False
        Me.HoleColorComboBox.ColorIndicatorPadding = 4
        Me.HoleColorComboBox.FocusCuesEnabled = False
        Me.HoleColorComboBox.Image = CType(resources.GetObject("HoleColorComboBox.Image"), System.Drawing.Image)
        Me.HoleColorComboBox.Name = "HoleColorComboBox"
        Me.HoleColorComboBox.SelectedColor = System.Drawing.Color.Transparent
        Me.HoleColorComboBox.ShowTransparencyOptions = False
        Me.HoleColorComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'HoleLineStyleComboBox
        '
        resources.ApplyResources(Me.HoleLineStyleComboBox, "HoleLineStyleComboBox")
        Me.HoleLineStyleComboBox.AllowNullDash = False
        Me.HoleLineStyleComboBox.AutoItemHeight = False
        Me.HoleLineStyleComboBox.DisplayMember = "Name"
        Me.HoleLineStyleComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HoleLineStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HoleLineStyleComboBox.DropDownWidth = 121
        Me.HoleLineStyleComboBox.FormattingEnabled = True
        Me.HoleLineStyleComboBox.ItemPadding = 1
        Me.HoleLineStyleComboBox.Name = "HoleLineStyleComboBox"
        Me.HoleLineStyleComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'HoleScaleTextBox
        '
        resources.ApplyResources(Me.HoleScaleTextBox, "HoleScaleTextBox")
        Me.HoleScaleTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler1
        DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = Double.MinValue
        Me.HoleScaleTextBox.MinMaxCompare = DoubleMinMaxComparer1
        Me.HoleScaleTextBox.Name = "HoleScaleTextBox"
        Me.HoleScaleTextBox.PasteEventHandler = DoublePasteEventHandler1
        Me.HoleScaleTextBox.RoundingProvider = Nothing
        Me.HoleScaleTextBox.ValidatingEventHandler = DoubleValidatingEventHandler1
        Me.HoleScaleTextBox.Value = Double.MinValue
        '
        'OpacityInput
        '
        resources.ApplyResources(Me.OpacityInput, "OpacityInput")
        Me.OpacityInput.AllowEmptyState = False
        '
        '
        '
        Me.OpacityInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.OpacityInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OpacityInput.ButtonCalculator.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonCalculator.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonCalculator.Image = CType(resources.GetObject("OpacityInput.ButtonCalculator.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonCalculator.Text = resources.GetString("OpacityInput.ButtonCalculator.Text")
        Me.OpacityInput.ButtonCalculator.Tooltip = resources.GetString("OpacityInput.ButtonCalculator.Tooltip")
        Me.OpacityInput.ButtonClear.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonClear.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonClear.Image = CType(resources.GetObject("OpacityInput.ButtonClear.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonClear.Text = resources.GetString("OpacityInput.ButtonClear.Text")
        Me.OpacityInput.ButtonClear.Tooltip = resources.GetString("OpacityInput.ButtonClear.Tooltip")
        Me.OpacityInput.ButtonCustom.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonCustom.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonCustom.Image = CType(resources.GetObject("OpacityInput.ButtonCustom.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonCustom.Text = resources.GetString("OpacityInput.ButtonCustom.Text")
        Me.OpacityInput.ButtonCustom.Tooltip = resources.GetString("OpacityInput.ButtonCustom.Tooltip")
        Me.OpacityInput.ButtonCustom2.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonCustom2.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonCustom2.Image = CType(resources.GetObject("OpacityInput.ButtonCustom2.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonCustom2.Text = resources.GetString("OpacityInput.ButtonCustom2.Text")
        Me.OpacityInput.ButtonCustom2.Tooltip = resources.GetString("OpacityInput.ButtonCustom2.Tooltip")
        Me.OpacityInput.ButtonDropDown.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonDropDown.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonDropDown.Image = CType(resources.GetObject("OpacityInput.ButtonDropDown.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonDropDown.Text = resources.GetString("OpacityInput.ButtonDropDown.Text")
        Me.OpacityInput.ButtonDropDown.Tooltip = resources.GetString("OpacityInput.ButtonDropDown.Tooltip")
        Me.OpacityInput.ButtonFreeText.Checked = True
        Me.OpacityInput.ButtonFreeText.DisplayPosition = CType(resources.GetObject("OpacityInput.ButtonFreeText.DisplayPosition"), Integer)
        Me.OpacityInput.ButtonFreeText.Image = CType(resources.GetObject("OpacityInput.ButtonFreeText.Image"), System.Drawing.Image)
        Me.OpacityInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.OpacityInput.ButtonFreeText.Text = resources.GetString("OpacityInput.ButtonFreeText.Text")
        Me.OpacityInput.ButtonFreeText.Tooltip = resources.GetString("OpacityInput.ButtonFreeText.Tooltip")
        Me.OpacityInput.FreeTextEntryMode = True
        Me.OpacityInput.Increment = 5
        Me.OpacityInput.MaxValue = 100
        Me.OpacityInput.MinValue = 10
        Me.OpacityInput.Name = "OpacityInput"
        Me.OpacityInput.ShowUpDown = True
        Me.OpacityInput.Value = 10
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ColourOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ColourOptions"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel5.ResumeLayout(False)
        Me.GroupPanel5.PerformLayout()
        CType(Me.OpacityInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
