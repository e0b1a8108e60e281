Imports CalteNor
Imports Aegis.Base

Namespace DBAdmin.Primer

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class PrimerForm3
        Inherits ChildFormSuperClass

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimerForm3))
            Dim background1 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
            Me.DialogGradientPanel = New CalteNor.Common.Components.GradientPanel(Me.components)
            Me.ButtonCancel = New System.Windows.Forms.Button()
            Me.ButtonOK = New System.Windows.Forms.Button()
            Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
            Me.txt_comments1 = New CalteNor.EnhancedRichTextbox()
            Me.Bar1 = New DevComponents.DotNetBar.Bar()
            Me.btn_options = New SmallSettingsMenuButtonItem()
            Me.btn_copy = New SmallCopyMenuButtonItem()
            Me.btn_increase_digits = New SmallIncreaseDecimalButtonItem()
            Me.btn_decrease_digits = New SmallDecreaseDecimalButtonItem()
            Me.btn_add_primer = New DevComponents.DotNetBar.ButtonItem()
            Me.btn_help = New SmallHelpButtonItem()
            Me.CommentsLabel = New DevComponents.DotNetBar.LabelX()
            Me.CommentsTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.DetailsViewer = New PropertyViewer()
            Me.panel_identification = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.Label9 = New DevComponents.DotNetBar.LabelX()
            Me.Label8 = New DevComponents.DotNetBar.LabelX()
            Me.Label2 = New DevComponents.DotNetBar.LabelX()
            Me.FumeClassTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.ManufacturerNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.grid_name_and_id = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
            Me.DataSourceTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.MiningMethodTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.Label10 = New DevComponents.DotNetBar.LabelX()
            Me.PrimerColorPicker = New CalteNor.CustomColorPickerButton()
            Me.Label6 = New DevComponents.DotNetBar.LabelX()
            Me.Label36 = New DevComponents.DotNetBar.LabelX()
            Me.panel_general = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.CapwellsInput = New DevComponents.Editors.IntegerInput()
            Me.PrimacordTunnelsInput = New DevComponents.Editors.IntegerInput()
            Me.DetonationPressureDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label13 = New DevComponents.DotNetBar.LabelX()
            Me.DetonationVelocityDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label14 = New DevComponents.DotNetBar.LabelX()
            Me.DetonatorSensitivityDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label5 = New DevComponents.DotNetBar.LabelX()
            Me.PrimacordSensitivityDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label7 = New DevComponents.DotNetBar.LabelX()
            Me.Label11 = New DevComponents.DotNetBar.LabelX()
            Me.Label12 = New DevComponents.DotNetBar.LabelX()
            Me.WeightDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label4 = New DevComponents.DotNetBar.LabelX()
            Me.DensityDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label3 = New DevComponents.DotNetBar.LabelX()
            Me.DiameterDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label1 = New DevComponents.DotNetBar.LabelX()
            Me.LengthDoubleInput = New CalteNor.DoubleUnitInput3()
            Me.Label31 = New DevComponents.DotNetBar.LabelX()
            Me.btn_save_to_db = New DevComponents.DotNetBar.ButtonItem()
            Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
            Me.DialogGradientPanel.SuspendLayout()
            Me.PanelEx1.SuspendLayout()
            CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panel_identification.SuspendLayout()
            Me.panel_general.SuspendLayout()
            CType(Me.CapwellsInput, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PrimacordTunnelsInput, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'DialogGradientPanel
            '
            Me.DialogGradientPanel.Controls.Add(Me.ButtonCancel)
            Me.DialogGradientPanel.Controls.Add(Me.ButtonOK)
            resources.ApplyResources(Me.DialogGradientPanel, "DialogGradientPanel")
            Me.DialogGradientPanel.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.DialogGradientPanel.GradientAngle = 90.0!
            Me.DialogGradientPanel.Name = "DialogGradientPanel"
            Me.DialogGradientPanel.StartColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
            '
            'ButtonCancel
            '
            resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
            Me.ButtonCancel.Name = "ButtonCancel"
            Me.ButtonCancel.UseVisualStyleBackColor = True
            '
            'ButtonOK
            '
            resources.ApplyResources(Me.ButtonOK, "ButtonOK")
            Me.ButtonOK.Name = "ButtonOK"
            Me.ButtonOK.UseVisualStyleBackColor = True
            '
            'PanelEx1
            '
            Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
            Me.PanelEx1.Controls.Add(Me.Bar1)
            Me.PanelEx1.Controls.Add(Me.DialogGradientPanel)
            Me.PanelEx1.Controls.Add(Me.CommentsLabel)
            Me.PanelEx1.Controls.Add(Me.CommentsTextbox)
            Me.PanelEx1.Controls.Add(Me.DetailsViewer)
            Me.PanelEx1.Controls.Add(Me.panel_identification)
            Me.PanelEx1.Controls.Add(Me.panel_general)
            Me.PanelEx1.Controls.Add(Me.txt_comments1)
            Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
            resources.ApplyResources(Me.PanelEx1, "PanelEx1")
            Me.PanelEx1.Name = "PanelEx1"
            Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.PanelEx1.Style.GradientAngle = 90
            '
            'txt_comments1
            '
            '
            '
            '
            Me.txt_comments1.BackgroundStyle.Class = ""
            Me.txt_comments1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txt_comments1, "txt_comments1")
            Me.txt_comments1.Name = "txt_comments1"
            Me.txt_comments1.RichText = ""
            Me.txt_comments1.Rtf = ""
            '
            'Bar1
            '
            Me.Bar1.AntiAlias = True
            resources.ApplyResources(Me.Bar1, "Bar1")
            Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.Raised
            Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
            Me.Bar1.IsMaximized = False
            Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_add_primer, Me.btn_help})
            Me.Bar1.ItemSpacing = 5
            Me.Bar1.Name = "Bar1"
            Me.Bar1.PaddingBottom = 0
            Me.Bar1.PaddingLeft = 0
            Me.Bar1.PaddingRight = 0
            Me.Bar1.PaddingTop = 0
            Me.Bar1.RoundCorners = False
            Me.Bar1.Stretch = True
            Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
            Me.Bar1.TabStop = False
            '
            'btn_options
            '
            Me.btn_options.AutoExpandOnClick = True
            Me.btn_options.Name = "btn_options"
            Me.btn_options.ShowUnitSelectorsChecked = False
            Me.btn_options.UseSuperTooltip = False
            '
            'btn_copy
            '
            Me.btn_copy.BeginGroup = True
            Me.btn_copy.Name = "btn_copy"
            Me.btn_copy.UseSuperTooltip = False
            '
            'btn_increase_digits
            '
            Me.btn_increase_digits.BeginGroup = True
            Me.btn_increase_digits.IconSize = SmallIncreaseDecimalButtonItem.IconSizes.Size16
            Me.btn_increase_digits.Name = "btn_increase_digits"
            Me.btn_increase_digits.UseSuperTooltip = False
            '
            'btn_decrease_digits
            '
            Me.btn_decrease_digits.IconSize = SmallDecreaseDecimalButtonItem.IconSizes.Size16
            Me.btn_decrease_digits.Name = "btn_decrease_digits"
            Me.btn_decrease_digits.UseSuperTooltip = False
            '
            'btn_add_primer
            '
            Me.btn_add_primer.BeginGroup = True
            Me.btn_add_primer.Image = My.Resources.primer_add_16x16
            Me.btn_add_primer.Name = "btn_add_primer"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_add_primer, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString(""), resources.GetString(""), resources.GetString(""), My.Resources.primers_add_48x48, CType(resources.GetObject(""), System.Drawing.Image), CType(resources.GetObject(""), DevComponents.DotNetBar.eTooltipColor)))
            '
            'btn_help
            '
            Me.btn_help.BeginGroup = True
            Me.btn_help.Name = "btn_help"
            Me.btn_help.UseSuperTooltip = False
            '
            'CommentsLabel
            '
            resources.ApplyResources(Me.CommentsLabel, "CommentsLabel")
            '
            '
            '
            Me.CommentsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.CommentsLabel.Name = "CommentsLabel"
            '
            'CommentsTextbox
            '
            '
            '
            '
            Me.CommentsTextbox.Border.Class = "TextBoxBorder"
            Me.CommentsTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.CommentsTextbox, "CommentsTextbox")
            Me.CommentsTextbox.Name = "CommentsTextbox"
            Me.CommentsTextbox.PreventEnterBeep = True
            '
            'DetailsViewer
            '
            Me.DetailsViewer.DisplayBaseUnits = True
            resources.ApplyResources(Me.DetailsViewer, "DetailsViewer")
            Me.DetailsViewer.Name = "DetailsViewer"
            Me.DetailsViewer.TabStop = False
            '
            'panel_identification
            '
            Me.panel_identification.BackColor = System.Drawing.Color.Transparent
            Me.panel_identification.CanvasColor = System.Drawing.SystemColors.Control
            Me.panel_identification.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.panel_identification.Controls.Add(Me.Label9)
            Me.panel_identification.Controls.Add(Me.Label8)
            Me.panel_identification.Controls.Add(Me.Label2)
            Me.panel_identification.Controls.Add(Me.FumeClassTextbox)
            Me.panel_identification.Controls.Add(Me.ManufacturerNameTextBox)
            Me.panel_identification.Controls.Add(Me.grid_name_and_id)
            Me.panel_identification.Controls.Add(Me.DataSourceTextBox)
            Me.panel_identification.Controls.Add(Me.MiningMethodTextBox)
            Me.panel_identification.Controls.Add(Me.Label10)
            Me.panel_identification.Controls.Add(Me.PrimerColorPicker)
            Me.panel_identification.Controls.Add(Me.Label6)
            Me.panel_identification.Controls.Add(Me.Label36)
            Me.panel_identification.DisabledBackColor = System.Drawing.Color.Empty
            Me.panel_identification.DrawTitleBox = False
            resources.ApplyResources(Me.panel_identification, "panel_identification")
            Me.panel_identification.Name = "panel_identification"
            '
            '
            '
            Me.panel_identification.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_identification.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_identification.Style.BackColorGradientAngle = 90
            Me.panel_identification.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_identification.Style.BorderBottomWidth = 1
            Me.panel_identification.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.panel_identification.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_identification.Style.BorderLeftWidth = 1
            Me.panel_identification.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_identification.Style.BorderRightWidth = 1
            Me.panel_identification.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_identification.Style.BorderTopWidth = 1
            Me.panel_identification.Style.CornerDiameter = 1
            Me.panel_identification.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.panel_identification.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.panel_identification.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            '
            '
            '
            Me.panel_identification.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            '
            '
            Me.panel_identification.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            'Label9
            '
            resources.ApplyResources(Me.Label9, "Label9")
            '
            '
            '
            Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label9.Name = "Label9"
            '
            'Label8
            '
            resources.ApplyResources(Me.Label8, "Label8")
            '
            '
            '
            Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label8.Name = "Label8"
            '
            'Label2
            '
            resources.ApplyResources(Me.Label2, "Label2")
            '
            '
            '
            Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label2.Name = "Label2"
            '
            'FumeClassTextbox
            '
            '
            '
            '
            Me.FumeClassTextbox.Border.Class = "TextBoxBorder"
            Me.FumeClassTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.FumeClassTextbox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            resources.ApplyResources(Me.FumeClassTextbox, "FumeClassTextbox")
            Me.FumeClassTextbox.Name = "FumeClassTextbox"
            Me.FumeClassTextbox.PreventEnterBeep = True
            '
            'ManufacturerNameTextBox
            '
            '
            '
            '
            Me.ManufacturerNameTextBox.Border.Class = "TextBoxBorder"
            Me.ManufacturerNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.ManufacturerNameTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            resources.ApplyResources(Me.ManufacturerNameTextBox, "ManufacturerNameTextBox")
            Me.ManufacturerNameTextBox.Name = "ManufacturerNameTextBox"
            Me.ManufacturerNameTextBox.PreventEnterBeep = True
            '
            'grid_name_and_id
            '
            Me.grid_name_and_id.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
            Me.grid_name_and_id.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
            resources.ApplyResources(Me.grid_name_and_id, "grid_name_and_id")
            Me.grid_name_and_id.Name = "grid_name_and_id"
            '
            '
            '
            Me.grid_name_and_id.PrimaryGrid.ColumnHeader.Visible = False
            background1.Color1 = System.Drawing.Color.White
            background1.Color2 = System.Drawing.Color.White
            Me.grid_name_and_id.PrimaryGrid.DefaultVisualStyles.CellStyles.MouseOver.Background = background1
            Me.grid_name_and_id.PrimaryGrid.GridLines = DevComponents.DotNetBar.SuperGrid.GridLines.None
            Me.grid_name_and_id.PrimaryGrid.MultiSelect = False
            Me.grid_name_and_id.PrimaryGrid.NullString = resources.GetString("grid_name_and_id.PrimaryGrid.NullString")
            Me.grid_name_and_id.PrimaryGrid.ShowColumnHeader = False
            Me.grid_name_and_id.PrimaryGrid.ShowRowHeaders = False
            Me.grid_name_and_id.PrimaryGrid.UseAlternateColumnStyle = True
            Me.grid_name_and_id.TabSelection = DevComponents.DotNetBar.SuperGrid.TabSelection.Cell
            Me.grid_name_and_id.VScrollBarVisible = False
            '
            'DataSourceTextBox
            '
            '
            '
            '
            Me.DataSourceTextBox.Border.Class = "TextBoxBorder"
            Me.DataSourceTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.DataSourceTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            resources.ApplyResources(Me.DataSourceTextBox, "DataSourceTextBox")
            Me.DataSourceTextBox.Name = "DataSourceTextBox"
            Me.DataSourceTextBox.PreventEnterBeep = True
            '
            'MiningMethodTextBox
            '
            '
            '
            '
            Me.MiningMethodTextBox.Border.Class = "TextBoxBorder"
            Me.MiningMethodTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.MiningMethodTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            resources.ApplyResources(Me.MiningMethodTextBox, "MiningMethodTextBox")
            Me.MiningMethodTextBox.Name = "MiningMethodTextBox"
            Me.MiningMethodTextBox.PreventEnterBeep = True
            '
            'Label10
            '
            resources.ApplyResources(Me.Label10, "Label10")
            '
            '
            '
            Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label10.Name = "Label10"
            '
            'PrimerColorPicker
            '
            Me.PrimerColorPicker.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.PrimerColorPicker.AllowNoColor = False
            Me.PrimerColorPicker.ColorIndicatorPadding = 2
            Me.PrimerColorPicker.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
            Me.PrimerColorPicker.FocusCuesEnabled = False
            Me.PrimerColorPicker.Image = CType(resources.GetObject("PrimerColorPicker.Image"), System.Drawing.Image)
            resources.ApplyResources(Me.PrimerColorPicker, "PrimerColorPicker")
            Me.PrimerColorPicker.Name = "PrimerColorPicker"
            Me.PrimerColorPicker.SelectedColor = System.Drawing.Color.Transparent
            Me.PrimerColorPicker.ShowTransparencyOptions = False
            Me.PrimerColorPicker.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
            Me.PrimerColorPicker.TextColor = System.Drawing.Color.Black
            '
            'Label6
            '
            resources.ApplyResources(Me.Label6, "Label6")
            '
            '
            '
            Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label6.Name = "Label6"
            '
            'Label36
            '
            resources.ApplyResources(Me.Label36, "Label36")
            '
            '
            '
            Me.Label36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label36.Name = "Label36"
            '
            'panel_general
            '
            Me.panel_general.BackColor = System.Drawing.Color.Transparent
            Me.panel_general.CanvasColor = System.Drawing.SystemColors.Control
            Me.panel_general.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.panel_general.Controls.Add(Me.CapwellsInput)
            Me.panel_general.Controls.Add(Me.PrimacordTunnelsInput)
            Me.panel_general.Controls.Add(Me.DetonationPressureDoubleInput)
            Me.panel_general.Controls.Add(Me.Label13)
            Me.panel_general.Controls.Add(Me.DetonationVelocityDoubleInput)
            Me.panel_general.Controls.Add(Me.Label14)
            Me.panel_general.Controls.Add(Me.DetonatorSensitivityDoubleInput)
            Me.panel_general.Controls.Add(Me.Label5)
            Me.panel_general.Controls.Add(Me.PrimacordSensitivityDoubleInput)
            Me.panel_general.Controls.Add(Me.Label7)
            Me.panel_general.Controls.Add(Me.Label11)
            Me.panel_general.Controls.Add(Me.Label12)
            Me.panel_general.Controls.Add(Me.WeightDoubleInput)
            Me.panel_general.Controls.Add(Me.Label4)
            Me.panel_general.Controls.Add(Me.DensityDoubleInput)
            Me.panel_general.Controls.Add(Me.Label3)
            Me.panel_general.Controls.Add(Me.DiameterDoubleInput)
            Me.panel_general.Controls.Add(Me.Label1)
            Me.panel_general.Controls.Add(Me.LengthDoubleInput)
            Me.panel_general.Controls.Add(Me.Label31)
            Me.panel_general.DisabledBackColor = System.Drawing.Color.Empty
            Me.panel_general.DrawTitleBox = False
            resources.ApplyResources(Me.panel_general, "panel_general")
            Me.panel_general.Name = "panel_general"
            '
            '
            '
            Me.panel_general.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_general.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_general.Style.BackColorGradientAngle = 90
            Me.panel_general.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderBottomWidth = 1
            Me.panel_general.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.panel_general.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderLeftWidth = 1
            Me.panel_general.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderRightWidth = 1
            Me.panel_general.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderTopWidth = 1
            Me.panel_general.Style.CornerDiameter = 1
            Me.panel_general.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.panel_general.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.panel_general.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            '
            '
            '
            Me.panel_general.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            '
            '
            Me.panel_general.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            'CapwellsInput
            '
            '
            '
            '
            Me.CapwellsInput.BackgroundStyle.Class = "DateTimeInputBackground"
            Me.CapwellsInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            '
            '
            Me.CapwellsInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
            resources.ApplyResources(Me.CapwellsInput, "CapwellsInput")
            Me.CapwellsInput.MinValue = 0
            Me.CapwellsInput.Name = "CapwellsInput"
            '
            'PrimacordTunnelsInput
            '
            '
            '
            '
            Me.PrimacordTunnelsInput.BackgroundStyle.Class = "DateTimeInputBackground"
            Me.PrimacordTunnelsInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            '
            '
            '
            Me.PrimacordTunnelsInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
            resources.ApplyResources(Me.PrimacordTunnelsInput, "PrimacordTunnelsInput")
            Me.PrimacordTunnelsInput.MinValue = 0
            Me.PrimacordTunnelsInput.Name = "PrimacordTunnelsInput"
            '
            'DetonationPressureDoubleInput
            '
            Me.DetonationPressureDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.DetonationPressureDoubleInput.isInfinityDisplayed = False
            Me.DetonationPressureDoubleInput.IsInputReadOnly = False
            Me.DetonationPressureDoubleInput.isNaNDisplayed = False
            Me.DetonationPressureDoubleInput.isZeroDisplayed = False
            Me.DetonationPressureDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.DetonationPressureDoubleInput, "DetonationPressureDoubleInput")
            Me.DetonationPressureDoubleInput.MinBaseValue = 0.0R
            Me.DetonationPressureDoubleInput.Name = "DetonationPressureDoubleInput"
            Me.DetonationPressureDoubleInput.DisplayedDigits = 3
            Me.DetonationPressureDoubleInput.PushButtonImage = Nothing
            Me.DetonationPressureDoubleInput.WidthOfUnitSelector = 58
            '
            'Label13
            '
            resources.ApplyResources(Me.Label13, "Label13")
            '
            '
            '
            Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label13.Name = "Label13"
            '
            'DetonationVelocityDoubleInput
            '
            Me.DetonationVelocityDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.DetonationVelocityDoubleInput.isInfinityDisplayed = False
            Me.DetonationVelocityDoubleInput.IsInputReadOnly = False
            Me.DetonationVelocityDoubleInput.isNaNDisplayed = False
            Me.DetonationVelocityDoubleInput.isZeroDisplayed = False
            Me.DetonationVelocityDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.DetonationVelocityDoubleInput, "DetonationVelocityDoubleInput")
            Me.DetonationVelocityDoubleInput.MinBaseValue = 0.0R
            Me.DetonationVelocityDoubleInput.Name = "DetonationVelocityDoubleInput"
            Me.DetonationVelocityDoubleInput.DisplayedDigits = 3
            Me.DetonationVelocityDoubleInput.PushButtonImage = Nothing
            Me.DetonationVelocityDoubleInput.WidthOfUnitSelector = 58
            '
            'Label14
            '
            resources.ApplyResources(Me.Label14, "Label14")
            '
            '
            '
            Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label14.Name = "Label14"
            '
            'DetonatorSensitivityDoubleInput
            '
            Me.DetonatorSensitivityDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.DetonatorSensitivityDoubleInput.isInfinityDisplayed = False
            Me.DetonatorSensitivityDoubleInput.IsInputReadOnly = False
            Me.DetonatorSensitivityDoubleInput.isNaNDisplayed = False
            Me.DetonatorSensitivityDoubleInput.isZeroDisplayed = False
            Me.DetonatorSensitivityDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.DetonatorSensitivityDoubleInput, "DetonatorSensitivityDoubleInput")
            Me.DetonatorSensitivityDoubleInput.MinBaseValue = 0.0R
            Me.DetonatorSensitivityDoubleInput.Name = "DetonatorSensitivityDoubleInput"
            Me.DetonatorSensitivityDoubleInput.DisplayedDigits = 3
            Me.DetonatorSensitivityDoubleInput.PushButtonImage = Nothing
            Me.DetonatorSensitivityDoubleInput.WidthOfUnitSelector = 58
            '
            'Label5
            '
            resources.ApplyResources(Me.Label5, "Label5")
            '
            '
            '
            Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label5.Name = "Label5"
            '
            'PrimacordSensitivityDoubleInput
            '
            Me.PrimacordSensitivityDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.PrimacordSensitivityDoubleInput.isInfinityDisplayed = False
            Me.PrimacordSensitivityDoubleInput.IsInputReadOnly = False
            Me.PrimacordSensitivityDoubleInput.isNaNDisplayed = False
            Me.PrimacordSensitivityDoubleInput.isZeroDisplayed = False
            Me.PrimacordSensitivityDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.PrimacordSensitivityDoubleInput, "PrimacordSensitivityDoubleInput")
            Me.PrimacordSensitivityDoubleInput.MinBaseValue = 0.0R
            Me.PrimacordSensitivityDoubleInput.Name = "PrimacordSensitivityDoubleInput"
            Me.PrimacordSensitivityDoubleInput.DisplayedDigits = 3
            Me.PrimacordSensitivityDoubleInput.PushButtonImage = Nothing
            Me.PrimacordSensitivityDoubleInput.WidthOfUnitSelector = 58
            '
            'Label7
            '
            resources.ApplyResources(Me.Label7, "Label7")
            '
            '
            '
            Me.Label7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label7.Name = "Label7"
            '
            'Label11
            '
            resources.ApplyResources(Me.Label11, "Label11")
            '
            '
            '
            Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label11.Name = "Label11"
            '
            'Label12
            '
            resources.ApplyResources(Me.Label12, "Label12")
            '
            '
            '
            Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label12.Name = "Label12"
            '
            'WeightDoubleInput
            '
            Me.WeightDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.WeightDoubleInput.isInfinityDisplayed = False
            Me.WeightDoubleInput.IsInputReadOnly = False
            Me.WeightDoubleInput.isNaNDisplayed = False
            Me.WeightDoubleInput.isZeroDisplayed = False
            Me.WeightDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.WeightDoubleInput, "WeightDoubleInput")
            Me.WeightDoubleInput.MinBaseValue = 0.0R
            Me.WeightDoubleInput.Name = "WeightDoubleInput"
            Me.WeightDoubleInput.DisplayedDigits = 3
            Me.WeightDoubleInput.PushButtonImage = Nothing
            Me.WeightDoubleInput.WidthOfUnitSelector = 58
            '
            'Label4
            '
            resources.ApplyResources(Me.Label4, "Label4")
            '
            '
            '
            Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label4.Name = "Label4"
            '
            'DensityDoubleInput
            '
            Me.DensityDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.DensityDoubleInput.isInfinityDisplayed = False
            Me.DensityDoubleInput.IsInputReadOnly = False
            Me.DensityDoubleInput.isNaNDisplayed = False
            Me.DensityDoubleInput.isZeroDisplayed = False
            Me.DensityDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.DensityDoubleInput, "DensityDoubleInput")
            Me.DensityDoubleInput.MinBaseValue = 0.0R
            Me.DensityDoubleInput.Name = "DensityDoubleInput"
            Me.DensityDoubleInput.DisplayedDigits = 3
            Me.DensityDoubleInput.PushButtonImage = Nothing
            Me.DensityDoubleInput.WidthOfUnitSelector = 58
            '
            'Label3
            '
            resources.ApplyResources(Me.Label3, "Label3")
            '
            '
            '
            Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label3.Name = "Label3"
            '
            'DiameterDoubleInput
            '
            Me.DiameterDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.DiameterDoubleInput.isInfinityDisplayed = False
            Me.DiameterDoubleInput.IsInputReadOnly = False
            Me.DiameterDoubleInput.isNaNDisplayed = False
            Me.DiameterDoubleInput.isZeroDisplayed = False
            Me.DiameterDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.DiameterDoubleInput, "DiameterDoubleInput")
            Me.DiameterDoubleInput.MinBaseValue = 0.0R
            Me.DiameterDoubleInput.Name = "DiameterDoubleInput"
            Me.DiameterDoubleInput.DisplayedDigits = 3
            Me.DiameterDoubleInput.PushButtonImage = Nothing
            Me.DiameterDoubleInput.WidthOfUnitSelector = 58
            '
            'Label1
            '
            resources.ApplyResources(Me.Label1, "Label1")
            '
            '
            '
            Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label1.Name = "Label1"
            '
            'LengthDoubleInput
            '
            Me.LengthDoubleInput.BackColor = System.Drawing.Color.Transparent
            Me.LengthDoubleInput.isInfinityDisplayed = False
            Me.LengthDoubleInput.IsInputReadOnly = False
            Me.LengthDoubleInput.isNaNDisplayed = False
            Me.LengthDoubleInput.isZeroDisplayed = False
            Me.LengthDoubleInput.LeaveSpaceForPushButton = False
            resources.ApplyResources(Me.LengthDoubleInput, "LengthDoubleInput")
            Me.LengthDoubleInput.MinBaseValue = 0.0R
            Me.LengthDoubleInput.Name = "LengthDoubleInput"
            Me.LengthDoubleInput.DisplayedDigits = 3
            Me.LengthDoubleInput.PushButtonImage = Nothing
            Me.LengthDoubleInput.WidthOfUnitSelector = 58
            '
            'Label31
            '
            resources.ApplyResources(Me.Label31, "Label31")
            '
            '
            '
            Me.Label31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label31.Name = "Label31"
            '
            'btn_save_to_db
            '
            Me.btn_save_to_db.BeginGroup = True
            Me.btn_save_to_db.Image = My.Resources.drill_database_add_20x20
            Me.btn_save_to_db.Name = "btn_save_to_db"
            '
            'SuperTooltip1
            '
            resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
            Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
            '
            'PrimerForm3
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.PanelEx1)
            Me.Name = "PrimerForm3"
            Me.SuperTooltip1.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString(""), resources.GetString(""), resources.GetString(""), CType(resources.GetObject(""), System.Drawing.Image), CType(resources.GetObject(""), System.Drawing.Image), CType(resources.GetObject(""), DevComponents.DotNetBar.eTooltipColor)))
            Me.DialogGradientPanel.ResumeLayout(False)
            Me.PanelEx1.ResumeLayout(False)
            Me.PanelEx1.PerformLayout()
            CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panel_identification.ResumeLayout(False)
            Me.panel_identification.PerformLayout()
            Me.panel_general.ResumeLayout(False)
            Me.panel_general.PerformLayout()
            CType(Me.CapwellsInput, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PrimacordTunnelsInput, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
        Friend WithEvents CommentsLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents CommentsTextbox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents DetailsViewer As PropertyViewer
        Friend WithEvents panel_identification As DevComponents.DotNetBar.Controls.GroupPanel
        Friend WithEvents ManufacturerNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents grid_name_and_id As DevComponents.DotNetBar.SuperGrid.SuperGridControl
        Friend WithEvents DataSourceTextBox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents MiningMethodTextBox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
        Friend WithEvents PrimerColorPicker As CalteNor.CustomColorPickerButton
        Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
        Friend WithEvents Label36 As DevComponents.DotNetBar.LabelX
        Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
        Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
        Friend WithEvents panel_general As DevComponents.DotNetBar.Controls.GroupPanel
        Friend WithEvents DialogGradientPanel As CalteNor.Common.Components.GradientPanel
        Friend WithEvents ButtonCancel As System.Windows.Forms.Button
        Friend WithEvents ButtonOK As System.Windows.Forms.Button
        Friend WithEvents FumeClassTextbox As DevComponents.DotNetBar.Controls.TextBoxX
        Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
        Friend WithEvents LengthDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label31 As DevComponents.DotNetBar.LabelX
        Friend WithEvents DetonationPressureDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label13 As DevComponents.DotNetBar.LabelX
        Friend WithEvents DetonationVelocityDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
        Friend WithEvents DetonatorSensitivityDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
        Friend WithEvents PrimacordSensitivityDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label7 As DevComponents.DotNetBar.LabelX
        Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
        Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
        Friend WithEvents WeightDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
        Friend WithEvents DensityDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
        Friend WithEvents DiameterDoubleInput As CalteNor.DoubleUnitInput3
        Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
        Friend WithEvents CapwellsInput As DevComponents.Editors.IntegerInput
        Friend WithEvents PrimacordTunnelsInput As DevComponents.Editors.IntegerInput
        Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
        Friend WithEvents btn_options As SmallSettingsMenuButtonItem
        Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
        Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
        Friend WithEvents btn_copy As SmallCopyMenuButtonItem
        Friend WithEvents btn_help As SmallHelpButtonItem
        Friend WithEvents txt_comments1 As CalteNor.EnhancedRichTextbox
        Friend WithEvents btn_save_to_db As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents btn_add_primer As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

    End Class
End Namespace
