<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HoleOverlayOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HoleOverlayOptions))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.HoleColorDropdown = New CalteNor.CustomColorPickerButton()
        Me.LineStyleNUD = New DevComponents.Editors.IntegerInput()
        Me.HoleLineStyleDropdown = New Aegis.DashStyleComboBox()
        Me.SwitchPlannedOverlay = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.HoleWidthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        CType(Me.LineStyleNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'PanelEx1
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
        'ButtonCancel
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'ButtonOK
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'GroupPanel5
        resources.ApplyResources(Me.GroupPanel5, "GroupPanel5")
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel5.Controls.Add(Me.HoleColorDropdown)
        Me.GroupPanel5.Controls.Add(Me.LineStyleNUD)
        Me.GroupPanel5.Controls.Add(Me.HoleLineStyleDropdown)
        Me.GroupPanel5.Controls.Add(Me.SwitchPlannedOverlay)
        Me.GroupPanel5.Controls.Add(Me.LabelX7)
        Me.GroupPanel5.Controls.Add(Me.LabelX1)
        Me.GroupPanel5.Controls.Add(Me.HoleWidthTextbox)
        Me.GroupPanel5.Controls.Add(Me.LabelX12)
        Me.GroupPanel5.Controls.Add(Me.LabelX11)
        Me.GroupPanel5.Controls.Add(Me.LabelX10)
        Me.GroupPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Name = "GroupPanel5"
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
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.[Near]
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'HoleColorDropdown
        resources.ApplyResources(Me.HoleColorDropdown, "HoleColorDropdown")
        Me.HoleColorDropdown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HoleColorDropdown.AllowNoColor = False
        Me.HoleColorDropdown.ColorIndicatorPadding = 4
        Me.HoleColorDropdown.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.HoleColorDropdown.FocusCuesEnabled = False
        Me.HoleColorDropdown.Image = CType(resources.GetObject("HoleColorDropdown.Image"), System.Drawing.Image)
        Me.HoleColorDropdown.Name = "HoleColorDropdown"
        Me.HoleColorDropdown.SelectedColor = System.Drawing.Color.Transparent
        Me.HoleColorDropdown.ShowTransparencyOptions = False
        Me.HoleColorDropdown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'LineStyleNUD
        resources.ApplyResources(Me.LineStyleNUD, "LineStyleNUD")
        Me.LineStyleNUD.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.LineStyleNUD.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LineStyleNUD.ButtonCalculator.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonCalculator.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonCalculator.Image = CType(resources.GetObject("LineStyleNUD.ButtonCalculator.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonCalculator.Text = resources.GetString("LineStyleNUD.ButtonCalculator.Text")
        Me.LineStyleNUD.ButtonCalculator.Tooltip = resources.GetString("LineStyleNUD.ButtonCalculator.Tooltip")
        Me.LineStyleNUD.ButtonClear.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonClear.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonClear.Image = CType(resources.GetObject("LineStyleNUD.ButtonClear.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonClear.Text = resources.GetString("LineStyleNUD.ButtonClear.Text")
        Me.LineStyleNUD.ButtonClear.Tooltip = resources.GetString("LineStyleNUD.ButtonClear.Tooltip")
        Me.LineStyleNUD.ButtonCustom.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonCustom.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonCustom.Image = CType(resources.GetObject("LineStyleNUD.ButtonCustom.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonCustom.Text = resources.GetString("LineStyleNUD.ButtonCustom.Text")
        Me.LineStyleNUD.ButtonCustom.Tooltip = resources.GetString("LineStyleNUD.ButtonCustom.Tooltip")
        Me.LineStyleNUD.ButtonCustom2.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonCustom2.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonCustom2.Image = CType(resources.GetObject("LineStyleNUD.ButtonCustom2.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonCustom2.Text = resources.GetString("LineStyleNUD.ButtonCustom2.Text")
        Me.LineStyleNUD.ButtonCustom2.Tooltip = resources.GetString("LineStyleNUD.ButtonCustom2.Tooltip")
        Me.LineStyleNUD.ButtonDropDown.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonDropDown.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonDropDown.Image = CType(resources.GetObject("LineStyleNUD.ButtonDropDown.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonDropDown.Text = resources.GetString("LineStyleNUD.ButtonDropDown.Text")
        Me.LineStyleNUD.ButtonDropDown.Tooltip = resources.GetString("LineStyleNUD.ButtonDropDown.Tooltip")
        Me.LineStyleNUD.ButtonFreeText.DisplayPosition = CType(resources.GetObject("LineStyleNUD.ButtonFreeText.DisplayPosition"), Integer)
        Me.LineStyleNUD.ButtonFreeText.Image = CType(resources.GetObject("LineStyleNUD.ButtonFreeText.Image"), System.Drawing.Image)
        Me.LineStyleNUD.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.LineStyleNUD.ButtonFreeText.Text = resources.GetString("LineStyleNUD.ButtonFreeText.Text")
        Me.LineStyleNUD.ButtonFreeText.Tooltip = resources.GetString("LineStyleNUD.ButtonFreeText.Tooltip")
        Me.LineStyleNUD.MaxValue = 100
        Me.LineStyleNUD.MinValue = 10
        Me.LineStyleNUD.Name = "LineStyleNUD"
        Me.LineStyleNUD.ShowUpDown = True
        Me.LineStyleNUD.Value = 10
        'HoleLineStyleDropdown
        resources.ApplyResources(Me.HoleLineStyleDropdown, "HoleLineStyleDropdown")
        Me.HoleLineStyleDropdown.AllowNullDash = False
        Me.HoleLineStyleDropdown.AutoItemHeight = False
        Me.HoleLineStyleDropdown.DisplayMember = "Text"
        Me.HoleLineStyleDropdown.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HoleLineStyleDropdown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HoleLineStyleDropdown.DropDownWidth = 96
        Me.HoleLineStyleDropdown.FormattingEnabled = True
        Me.HoleLineStyleDropdown.ItemPadding = 1
        Me.HoleLineStyleDropdown.Name = "HoleLineStyleDropdown"
        Me.HoleLineStyleDropdown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'SwitchPlannedOverlay
        resources.ApplyResources(Me.SwitchPlannedOverlay, "SwitchPlannedOverlay")
        Me.SwitchPlannedOverlay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SwitchPlannedOverlay.FocusCuesEnabled = False
        Me.SwitchPlannedOverlay.Name = "SwitchPlannedOverlay"
        Me.SwitchPlannedOverlay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'LabelX7
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        'LabelX1
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        'HoleWidthTextbox
        resources.ApplyResources(Me.HoleWidthTextbox, "HoleWidthTextbox")
        Me.HoleWidthTextbox.DefaultUnit = "in"
        Me.HoleWidthTextbox.DisplayBaseUnits = True
        Me.HoleWidthTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = Double.MinValue
        Me.HoleWidthTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.HoleWidthTextbox.Name = "HoleWidthTextbox"
        Me.HoleWidthTextbox.NumericTextBoxWidth = 55
        Me.HoleWidthTextbox.RoundingProvider = Nothing
        Me.HoleWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.HoleWidthTextbox.TextboxEnabled = True
        Me.HoleWidthTextbox.Units = Nothing
        Me.HoleWidthTextbox.Value = 0.0R
        'LabelX12
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        'LabelX11
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Far
        'LabelX10
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        'HoleOverlayOptions
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HoleOverlayOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel5.ResumeLayout(False)
        CType(Me.LineStyleNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HoleWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SwitchPlannedOverlay As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HoleLineStyleDropdown As DashStyleComboBox
    Friend WithEvents LineStyleNUD As DevComponents.Editors.IntegerInput
    Friend WithEvents HoleColorDropdown As CalteNor.CustomColorPickerButton
End Class
