<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtrudeStopeAlongReferenceLine2
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExtrudeStopeAlongReferenceLine2))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.StopeHeightTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.StopeWidthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PreviewSlider = New DevComponents.DotNetBar.Controls.Slider()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.specifiedRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RectangularRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.DimensionsGroupBox = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.VerticalOffsetDI = New DevComponents.Editors.DoubleInput()
        Me.HorizontalOffsetDI = New DevComponents.Editors.DoubleInput()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ReferenceLineCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.DimensionsGroupBox.SuspendLayout()
        CType(Me.VerticalOffsetDI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorizontalOffsetDI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StopeHeightTextbox
        '
        resources.ApplyResources(Me.StopeHeightTextbox, "StopeHeightTextbox")
        Me.StopeHeightTextbox.DefaultUnit = "m"
        Me.StopeHeightTextbox.DisplayBaseUnits = True
        Me.StopeHeightTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = Double.MinValue
        Me.StopeHeightTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.StopeHeightTextbox.Name = "StopeHeightTextbox"
        Me.StopeHeightTextbox.NumericTextBoxWidth = 55
        Me.StopeHeightTextbox.RoundingProvider = Nothing
        Me.StopeHeightTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StopeHeightTextbox.TextboxEnabled = True
        Me.ToolTip1.SetToolTip(Me.StopeHeightTextbox, resources.GetString("StopeHeightTextbox.ToolTip"))
        Me.StopeHeightTextbox.Units = Nothing
        Me.StopeHeightTextbox.Value = 0.0R
        '
        'StopeWidthTextbox
        '
        resources.ApplyResources(Me.StopeWidthTextbox, "StopeWidthTextbox")
        Me.StopeWidthTextbox.DefaultUnit = "m"
        Me.StopeWidthTextbox.DisplayBaseUnits = True
        Me.StopeWidthTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer2.MinimumValue = Double.MinValue
        Me.StopeWidthTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.StopeWidthTextbox.Name = "StopeWidthTextbox"
        Me.StopeWidthTextbox.NumericTextBoxWidth = 55
        Me.StopeWidthTextbox.RoundingProvider = Nothing
        Me.StopeWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StopeWidthTextbox.TextboxEnabled = True
        Me.ToolTip1.SetToolTip(Me.StopeWidthTextbox, resources.GetString("StopeWidthTextbox.ToolTip"))
        Me.StopeWidthTextbox.Units = Nothing
        Me.StopeWidthTextbox.Value = 0.0R
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel3)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.ReferenceLineCombobox)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.ToolTip1.SetToolTip(Me.PanelEx1, resources.GetString("PanelEx1.ToolTip"))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, resources.GetString("Cancel_Button.ToolTip"))
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.OkButton, resources.GetString("OkButton.ToolTip"))
        '
        'GroupPanel3
        '
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel3.Controls.Add(Me.PreviewSlider)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ToolTip1.SetToolTip(Me.GroupPanel3, resources.GetString("GroupPanel3.ToolTip"))
        '
        'PreviewSlider
        '
        resources.ApplyResources(Me.PreviewSlider, "PreviewSlider")
        '
        '
        '
        Me.PreviewSlider.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PreviewSlider.LabelVisible = False
        Me.PreviewSlider.Name = "PreviewSlider"
        Me.PreviewSlider.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.PreviewSlider, resources.GetString("PreviewSlider.ToolTip"))
        Me.PreviewSlider.Value = 0
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel1.Controls.Add(Me.specifiedRadioButton)
        Me.GroupPanel1.Controls.Add(Me.RectangularRadioButton)
        Me.GroupPanel1.Controls.Add(Me.DimensionsGroupBox)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ToolTip1.SetToolTip(Me.GroupPanel1, resources.GetString("GroupPanel1.ToolTip"))
        '
        'specifiedRadioButton
        '
        resources.ApplyResources(Me.specifiedRadioButton, "specifiedRadioButton")
        '
        '
        '
        Me.specifiedRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.specifiedRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.specifiedRadioButton.Name = "specifiedRadioButton"
        Me.specifiedRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.specifiedRadioButton, resources.GetString("specifiedRadioButton.ToolTip"))
        '
        'RectangularRadioButton
        '
        resources.ApplyResources(Me.RectangularRadioButton, "RectangularRadioButton")
        '
        '
        '
        Me.RectangularRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RectangularRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RectangularRadioButton.Checked = True
        Me.RectangularRadioButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RectangularRadioButton.CheckValue = "Y"
        Me.RectangularRadioButton.Name = "RectangularRadioButton"
        Me.RectangularRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.RectangularRadioButton, resources.GetString("RectangularRadioButton.ToolTip"))
        '
        'DimensionsGroupBox
        '
        resources.ApplyResources(Me.DimensionsGroupBox, "DimensionsGroupBox")
        Me.DimensionsGroupBox.CanvasColor = System.Drawing.SystemColors.Control
        Me.DimensionsGroupBox.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DimensionsGroupBox.Controls.Add(Me.LabelX5)
        Me.DimensionsGroupBox.Controls.Add(Me.LabelX3)
        Me.DimensionsGroupBox.Controls.Add(Me.LabelX2)
        Me.DimensionsGroupBox.Controls.Add(Me.VerticalOffsetDI)
        Me.DimensionsGroupBox.Controls.Add(Me.HorizontalOffsetDI)
        Me.DimensionsGroupBox.Controls.Add(Me.StopeHeightTextbox)
        Me.DimensionsGroupBox.Controls.Add(Me.StopeWidthTextbox)
        Me.DimensionsGroupBox.Controls.Add(Me.LabelX4)
        Me.DimensionsGroupBox.DisabledBackColor = System.Drawing.Color.Empty
        Me.DimensionsGroupBox.DrawTitleBox = False
        Me.DimensionsGroupBox.Name = "DimensionsGroupBox"
        Me.DimensionsGroupBox.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.DimensionsGroupBox.Style.BackColorGradientAngle = 90
        Me.DimensionsGroupBox.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DimensionsGroupBox.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DimensionsGroupBox.Style.BorderBottomWidth = 1
        Me.DimensionsGroupBox.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.DimensionsGroupBox.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DimensionsGroupBox.Style.BorderLeftWidth = 1
        Me.DimensionsGroupBox.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DimensionsGroupBox.Style.BorderRightWidth = 1
        Me.DimensionsGroupBox.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DimensionsGroupBox.Style.BorderTopWidth = 1
        Me.DimensionsGroupBox.Style.CornerDiameter = 4
        Me.DimensionsGroupBox.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.DimensionsGroupBox.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.DimensionsGroupBox.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.DimensionsGroupBox.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DimensionsGroupBox.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ToolTip1.SetToolTip(Me.DimensionsGroupBox, resources.GetString("DimensionsGroupBox.ToolTip"))
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.ToolTip1.SetToolTip(Me.LabelX5, resources.GetString("LabelX5.ToolTip"))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.ToolTip1.SetToolTip(Me.LabelX3, resources.GetString("LabelX3.ToolTip"))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.ToolTip1.SetToolTip(Me.LabelX2, resources.GetString("LabelX2.ToolTip"))
        '
        'VerticalOffsetDI
        '
        resources.ApplyResources(Me.VerticalOffsetDI, "VerticalOffsetDI")
        Me.VerticalOffsetDI.AllowEmptyState = False
        Me.VerticalOffsetDI.AutoResolveFreeTextEntries = False
        '
        '
        '
        Me.VerticalOffsetDI.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.VerticalOffsetDI.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.VerticalOffsetDI.ButtonCalculator.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonCalculator.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonCalculator.Text = resources.GetString("resource.Text")
        Me.VerticalOffsetDI.ButtonCalculator.Tooltip = resources.GetString("resource.Tooltip")
        '
        '
        '
        Me.VerticalOffsetDI.ButtonClear.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition1"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonClear.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonClear.Text = resources.GetString("resource.Text1")
        Me.VerticalOffsetDI.ButtonClear.Tooltip = resources.GetString("resource.Tooltip1")
        '
        '
        '
        Me.VerticalOffsetDI.ButtonCustom.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition2"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonCustom.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonCustom.Text = resources.GetString("resource.Text2")
        Me.VerticalOffsetDI.ButtonCustom.Tooltip = resources.GetString("resource.Tooltip2")
        '
        '
        '
        Me.VerticalOffsetDI.ButtonCustom2.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition3"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonCustom2.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonCustom2.Text = resources.GetString("resource.Text3")
        Me.VerticalOffsetDI.ButtonCustom2.Tooltip = resources.GetString("resource.Tooltip3")
        '
        '
        '
        Me.VerticalOffsetDI.ButtonDropDown.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition4"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonDropDown.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonDropDown.Text = resources.GetString("resource.Text4")
        Me.VerticalOffsetDI.ButtonDropDown.Tooltip = resources.GetString("resource.Tooltip4")
        '
        '
        '
        Me.VerticalOffsetDI.ButtonFreeText.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition5"), DevComponents.Editors.ePlacement)
        Me.VerticalOffsetDI.ButtonFreeText.Image = CType(resources.GetObject("resource.Image5"), System.Drawing.Image)
        Me.VerticalOffsetDI.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.VerticalOffsetDI.ButtonFreeText.Text = resources.GetString("resource.Text5")
        Me.VerticalOffsetDI.ButtonFreeText.Tooltip = resources.GetString("resource.Tooltip5")
        Me.VerticalOffsetDI.FieldNavigation = DevComponents.Editors.eInputFieldNavigation.None
        Me.VerticalOffsetDI.Increment = 1.0R
        Me.VerticalOffsetDI.Name = "VerticalOffsetDI"
        Me.VerticalOffsetDI.ShowUpDown = True
        Me.ToolTip1.SetToolTip(Me.VerticalOffsetDI, resources.GetString("VerticalOffsetDI.ToolTip"))
        Me.VerticalOffsetDI.WatermarkEnabled = False
        '
        'HorizontalOffsetDI
        '
        resources.ApplyResources(Me.HorizontalOffsetDI, "HorizontalOffsetDI")
        Me.HorizontalOffsetDI.AllowEmptyState = False
        Me.HorizontalOffsetDI.AutoResolveFreeTextEntries = False
        '
        '
        '
        Me.HorizontalOffsetDI.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.HorizontalOffsetDI.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonCalculator.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition6"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonCalculator.Image = CType(resources.GetObject("resource.Image6"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonCalculator.Text = resources.GetString("resource.Text6")
        Me.HorizontalOffsetDI.ButtonCalculator.Tooltip = resources.GetString("resource.Tooltip6")
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonClear.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition7"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonClear.Image = CType(resources.GetObject("resource.Image7"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonClear.Text = resources.GetString("resource.Text7")
        Me.HorizontalOffsetDI.ButtonClear.Tooltip = resources.GetString("resource.Tooltip7")
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonCustom.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition8"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonCustom.Image = CType(resources.GetObject("resource.Image8"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonCustom.Text = resources.GetString("resource.Text8")
        Me.HorizontalOffsetDI.ButtonCustom.Tooltip = resources.GetString("resource.Tooltip8")
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonCustom2.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition9"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonCustom2.Image = CType(resources.GetObject("resource.Image9"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonCustom2.Text = resources.GetString("resource.Text9")
        Me.HorizontalOffsetDI.ButtonCustom2.Tooltip = resources.GetString("resource.Tooltip9")
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonDropDown.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition10"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonDropDown.Image = CType(resources.GetObject("resource.Image10"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonDropDown.Text = resources.GetString("resource.Text10")
        Me.HorizontalOffsetDI.ButtonDropDown.Tooltip = resources.GetString("resource.Tooltip10")
        '
        '
        '
        Me.HorizontalOffsetDI.ButtonFreeText.DisplayPosition = CType(resources.GetObject("resource.DisplayPosition11"), DevComponents.Editors.ePlacement)
        Me.HorizontalOffsetDI.ButtonFreeText.Image = CType(resources.GetObject("resource.Image11"), System.Drawing.Image)
        Me.HorizontalOffsetDI.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.HorizontalOffsetDI.ButtonFreeText.Text = resources.GetString("resource.Text11")
        Me.HorizontalOffsetDI.ButtonFreeText.Tooltip = resources.GetString("resource.Tooltip11")
        Me.HorizontalOffsetDI.FieldNavigation = DevComponents.Editors.eInputFieldNavigation.None
        Me.HorizontalOffsetDI.Increment = 1.0R
        Me.HorizontalOffsetDI.Name = "HorizontalOffsetDI"
        Me.HorizontalOffsetDI.ShowUpDown = True
        Me.ToolTip1.SetToolTip(Me.HorizontalOffsetDI, resources.GetString("HorizontalOffsetDI.ToolTip"))
        Me.HorizontalOffsetDI.WatermarkEnabled = False
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.ToolTip1.SetToolTip(Me.LabelX4, resources.GetString("LabelX4.ToolTip"))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.LabelX1, resources.GetString("LabelX1.ToolTip"))
        '
        'ReferenceLineCombobox
        '
        resources.ApplyResources(Me.ReferenceLineCombobox, "ReferenceLineCombobox")
        Me.ReferenceLineCombobox.DisplayMember = "Text"
        Me.ReferenceLineCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ReferenceLineCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReferenceLineCombobox.FocusCuesEnabled = False
        Me.ReferenceLineCombobox.Name = "ReferenceLineCombobox"
        Me.ReferenceLineCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.ReferenceLineCombobox, resources.GetString("ReferenceLineCombobox.ToolTip"))
        Me.ReferenceLineCombobox.WatermarkEnabled = False
        '
        'ExtrudeStopeAlongReferenceLine2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExtrudeStopeAlongReferenceLine2"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.DimensionsGroupBox.ResumeLayout(False)
        CType(Me.VerticalOffsetDI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorizontalOffsetDI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StopeHeightTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents StopeWidthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ReferenceLineCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PreviewSlider As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents specifiedRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents RectangularRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents DimensionsGroupBox As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents VerticalOffsetDI As DevComponents.Editors.DoubleInput
    Friend WithEvents HorizontalOffsetDI As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
