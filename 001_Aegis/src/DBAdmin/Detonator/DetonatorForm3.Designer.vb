Namespace DBAdmin.Detonator

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetonatorForm3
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DetonatorForm3))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.txt_comments1 = New CalteNor.EnhancedRichTextbox()
        Me.bar_top = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItem()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_save_to_db = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.panel_characteristics = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.dui_slack = New CalteNor.DoubleUnitInput3()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelMaximumDelay = New DevComponents.DotNetBar.LabelX()
        Me.LabelScatter = New DevComponents.DotNetBar.LabelX()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.dui_max_delay = New CalteNor.DoubleUnitInput3()
        Me.dui_delay_scatter = New CalteNor.DoubleUnitInput3()
        Me.rdo_eletronic_delay = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rdo_non_electronic = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ColorTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.panel_leg_lengths = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.btn_leg_length_add = New Aegis.SmallAddRowButton()
        Me.LegLengthsChartControl1 = New Aegis.LegLengthsChartControl()
        Me.btn_leg_length_remove = New Aegis.SmallDeleteRowButton()
        Me.panel_pyro = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PyrotechnicDelaysChartControl1 = New Aegis.PyrotechnicDelaysChartControl()
        Me.btn_pyrotechnic_add = New Aegis.SmallAddRowButton()
        Me.btn_pyrotechnic_delete = New Aegis.SmallDeleteRowButton()
        Me.lbl_comments = New DevComponents.DotNetBar.LabelX()
        Me.panel_identification = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.DetonatorColorPicker = New CalteNor.CustomColorPickerButton()
        Me.grid_name_and_id = New Aegis.NameAndIDGrid()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.Label36 = New DevComponents.DotNetBar.LabelX()
        Me.Label9 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ManufacturerNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.MiningMethodTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_characteristics.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_leg_lengths.SuspendLayout()
        Me.panel_pyro.SuspendLayout()
        Me.panel_identification.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.txt_comments1)
        Me.PanelEx1.Controls.Add(Me.bar_top)
        Me.PanelEx1.Controls.Add(Me.panel_characteristics)
        Me.PanelEx1.Controls.Add(Me.panel_leg_lengths)
        Me.PanelEx1.Controls.Add(Me.panel_pyro)
        Me.PanelEx1.Controls.Add(Me.lbl_comments)
        Me.PanelEx1.Controls.Add(Me.panel_identification)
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
        Me.txt_comments1.BackgroundStyle.Class = ""
        Me.txt_comments1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txt_comments1, "txt_comments1")
        Me.txt_comments1.Name = "txt_comments1"
        Me.txt_comments1.RichText = My.Resources.My_Project_Resources.CSharpRichTextbox_DefaultText
        Me.txt_comments1.Rtf = My.Resources.My_Project_Resources.CSharpRichTextbox_DefaultText
        '
        'bar_top
        '
        Me.bar_top.AntiAlias = True
        resources.ApplyResources(Me.bar_top, "bar_top")
        Me.bar_top.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.Sunken
        Me.bar_top.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.bar_top.IsMaximized = False
        Me.bar_top.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_save_to_db, Me.btn_help})
        Me.bar_top.ItemSpacing = 5
        Me.bar_top.Name = "bar_top"
        Me.bar_top.PaddingBottom = 0
        Me.bar_top.PaddingLeft = 0
        Me.bar_top.PaddingRight = 0
        Me.bar_top.PaddingTop = 0
        Me.bar_top.RoundCorners = False
        Me.bar_top.Stretch = True
        Me.bar_top.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bar_top.TabStop = False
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
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        Me.btn_increase_digits.UseSuperTooltip = False
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        Me.btn_decrease_digits.UseSuperTooltip = False
        '
        'btn_save_to_db
        '
        Me.btn_save_to_db.BeginGroup = True
        Me.btn_save_to_db.Image = My.Resources.Resources.detonator_add_16x16
        Me.btn_save_to_db.Name = "btn_save_to_db"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_to_db, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_to_db.SuperTooltip"), resources.GetString("btn_save_to_db.SuperTooltip1"), resources.GetString("btn_save_to_db.SuperTooltip2"), My.Resources.Resources.detonator_database_add_48x48, CType(resources.GetObject("btn_save_to_db.SuperTooltip5"), System.Drawing.Image), CType((resources.GetObject("btn_save_to_db.SuperTooltip3")), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        Me.btn_help.UseSuperTooltip = False
        '
        'panel_characteristics
        '
        Me.panel_characteristics.BackColor = System.Drawing.Color.Transparent
        Me.panel_characteristics.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_characteristics.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_characteristics.Controls.Add(Me.dui_slack)
        Me.panel_characteristics.Controls.Add(Me.LabelX1)
        Me.panel_characteristics.Controls.Add(Me.LabelMaximumDelay)
        Me.panel_characteristics.Controls.Add(Me.LabelScatter)
        Me.panel_characteristics.Controls.Add(Me.Label1)
        Me.panel_characteristics.Controls.Add(Me.PictureBox2)
        Me.panel_characteristics.Controls.Add(Me.dui_max_delay)
        Me.panel_characteristics.Controls.Add(Me.dui_delay_scatter)
        Me.panel_characteristics.Controls.Add(Me.rdo_eletronic_delay)
        Me.panel_characteristics.Controls.Add(Me.rdo_non_electronic)
        Me.panel_characteristics.Controls.Add(Me.ColorTextBox)
        Me.panel_characteristics.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_characteristics.DrawTitleBox = False
        resources.ApplyResources(Me.panel_characteristics, "panel_characteristics")
        Me.panel_characteristics.Name = "panel_characteristics"
        Me.panel_characteristics.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_characteristics.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_characteristics.Style.BackColorGradientAngle = 90
        Me.panel_characteristics.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_characteristics.Style.BorderBottomWidth = 1
        Me.panel_characteristics.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_characteristics.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_characteristics.Style.BorderLeftWidth = 1
        Me.panel_characteristics.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_characteristics.Style.BorderRightWidth = 1
        Me.panel_characteristics.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_characteristics.Style.BorderTopWidth = 1
        Me.panel_characteristics.Style.CornerDiameter = 1
        Me.panel_characteristics.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_characteristics.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_characteristics.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_characteristics.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_characteristics.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'dui_slack
        '
        Me.dui_slack.BackColor = System.Drawing.Color.Transparent
        Me.dui_slack.isInfinityDisplayed = False
        Me.dui_slack.IsInputReadOnly = False
        Me.dui_slack.isNaNDisplayed = False
        Me.dui_slack.isZeroDisplayed = False
        Me.dui_slack.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_slack, "dui_slack")
        Me.dui_slack.Name = "dui_slack"
        Me.dui_slack.DisplayedDigits = 3
        Me.dui_slack.PushButtonImage = Nothing
        Me.dui_slack.WidthOfUnitSelector = 58
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.WordWrap = True
        '
        'LabelMaximumDelay
        '
        resources.ApplyResources(Me.LabelMaximumDelay, "LabelMaximumDelay")
        Me.LabelMaximumDelay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMaximumDelay.Name = "LabelMaximumDelay"
        '
        'LabelScatter
        '
        resources.ApplyResources(Me.LabelScatter, "LabelScatter")
        Me.LabelScatter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelScatter.Name = "LabelScatter"
        '
        'Label1
        '
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.Label1.WordWrap = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Detonator_X
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'dui_max_delay
        '
        Me.dui_max_delay.BackColor = System.Drawing.Color.Transparent
        Me.dui_max_delay.HideTextWhenDisabled = True
        Me.dui_max_delay.isInfinityDisplayed = False
        Me.dui_max_delay.IsInputReadOnly = False
        Me.dui_max_delay.isNaNDisplayed = False
        Me.dui_max_delay.isZeroDisplayed = False
        Me.dui_max_delay.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_max_delay, "dui_max_delay")
        Me.dui_max_delay.Name = "dui_max_delay"
        Me.dui_max_delay.DisplayedDigits = 3
        Me.dui_max_delay.PushButtonImage = Nothing
        Me.dui_max_delay.WidthOfUnitSelector = 58
        '
        'dui_delay_scatter
        '
        Me.dui_delay_scatter.BackColor = System.Drawing.Color.Transparent
        Me.dui_delay_scatter.HideTextWhenDisabled = True
        Me.dui_delay_scatter.isInfinityDisplayed = False
        Me.dui_delay_scatter.IsInputReadOnly = False
        Me.dui_delay_scatter.isNaNDisplayed = False
        Me.dui_delay_scatter.isZeroDisplayed = False
        Me.dui_delay_scatter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_delay_scatter, "dui_delay_scatter")
        Me.dui_delay_scatter.Name = "dui_delay_scatter"
        Me.dui_delay_scatter.DisplayedDigits = 3
        Me.dui_delay_scatter.PushButtonImage = Nothing
        Me.dui_delay_scatter.WidthOfUnitSelector = 58
        '
        'rdo_eletronic_delay
        '
        Me.rdo_eletronic_delay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rdo_eletronic_delay.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rdo_eletronic_delay.Checked = True
        Me.rdo_eletronic_delay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rdo_eletronic_delay.CheckValue = My.Resources.DetonatorForm3_Data.eletronic_delay
        resources.ApplyResources(Me.rdo_eletronic_delay, "rdo_eletronic_delay")
        Me.rdo_eletronic_delay.Name = "rdo_eletronic_delay"
        Me.rdo_eletronic_delay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'rdo_non_electronic
        '
        Me.rdo_non_electronic.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rdo_non_electronic.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        resources.ApplyResources(Me.rdo_non_electronic, "rdo_non_electronic")
        Me.rdo_non_electronic.Name = "rdo_non_electronic"
        Me.rdo_non_electronic.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorTextBox
        '
        Me.ColorTextBox.Border.Class = "TextBoxBorder"
        Me.ColorTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ColorTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.ColorTextBox, "ColorTextBox")
        Me.ColorTextBox.Name = "ColorTextBox"
        Me.ColorTextBox.PreventEnterBeep = True
        '
        'panel_leg_lengths
        '
        Me.panel_leg_lengths.BackColor = System.Drawing.Color.Transparent
        Me.panel_leg_lengths.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_leg_lengths.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_leg_lengths.Controls.Add(Me.btn_leg_length_add)
        Me.panel_leg_lengths.Controls.Add(Me.LegLengthsChartControl1)
        Me.panel_leg_lengths.Controls.Add(Me.btn_leg_length_remove)
        Me.panel_leg_lengths.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_leg_lengths.DrawTitleBox = False
        resources.ApplyResources(Me.panel_leg_lengths, "panel_leg_lengths")
        Me.panel_leg_lengths.Name = "panel_leg_lengths"
        Me.panel_leg_lengths.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_leg_lengths.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_leg_lengths.Style.BackColorGradientAngle = 90
        Me.panel_leg_lengths.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_leg_lengths.Style.BorderBottomWidth = 1
        Me.panel_leg_lengths.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_leg_lengths.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_leg_lengths.Style.BorderLeftWidth = 1
        Me.panel_leg_lengths.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_leg_lengths.Style.BorderRightWidth = 1
        Me.panel_leg_lengths.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_leg_lengths.Style.BorderTopWidth = 1
        Me.panel_leg_lengths.Style.CornerDiameter = 1
        Me.panel_leg_lengths.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_leg_lengths.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_leg_lengths.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_leg_lengths.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_leg_lengths.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_leg_length_add
        '
        resources.ApplyResources(Me.btn_leg_length_add, "btn_leg_length_add")
        Me.btn_leg_length_add.Name = "btn_leg_length_add"
        '
        'LegLengthsChartControl1
        '
        Me.LegLengthsChartControl1.AllowableTableGrowth = False
        Me.LegLengthsChartControl1.DisplayBaseUnits = False
        Me.LegLengthsChartControl1.DisplayedDigits = 2
        resources.ApplyResources(Me.LegLengthsChartControl1, "LegLengthsChartControl1")
        Me.LegLengthsChartControl1.MainTitle = ""
        Me.LegLengthsChartControl1.MaxNumberOfGroups = 4
        Me.LegLengthsChartControl1.Name = "LegLengthsChartControl1"
        Me.LegLengthsChartControl1.PreventNonNumericPaste = False
        Me.LegLengthsChartControl1.RetainEmptyEntries = False
        '
        'btn_leg_length_remove
        '
        resources.ApplyResources(Me.btn_leg_length_remove, "btn_leg_length_remove")
        Me.btn_leg_length_remove.Name = "btn_leg_length_remove"
        '
        'panel_pyro
        '
        Me.panel_pyro.BackColor = System.Drawing.Color.Transparent
        Me.panel_pyro.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_pyro.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_pyro.Controls.Add(Me.PyrotechnicDelaysChartControl1)
        Me.panel_pyro.Controls.Add(Me.btn_pyrotechnic_add)
        Me.panel_pyro.Controls.Add(Me.btn_pyrotechnic_delete)
        Me.panel_pyro.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_pyro.DrawTitleBox = False
        resources.ApplyResources(Me.panel_pyro, "panel_pyro")
        Me.panel_pyro.Name = "panel_pyro"
        Me.panel_pyro.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_pyro.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel_pyro.Style.BackColorGradientAngle = 90
        Me.panel_pyro.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_pyro.Style.BorderBottomWidth = 1
        Me.panel_pyro.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_pyro.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_pyro.Style.BorderLeftWidth = 1
        Me.panel_pyro.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_pyro.Style.BorderRightWidth = 1
        Me.panel_pyro.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_pyro.Style.BorderTopWidth = 1
        Me.panel_pyro.Style.CornerDiameter = 1
        Me.panel_pyro.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_pyro.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_pyro.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_pyro.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_pyro.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PyrotechnicDelaysChartControl1
        '
        Me.PyrotechnicDelaysChartControl1.AllowableTableGrowth = False
        Me.PyrotechnicDelaysChartControl1.DisplayedDigits = 2
        resources.ApplyResources(Me.PyrotechnicDelaysChartControl1, "PyrotechnicDelaysChartControl1")
        Me.PyrotechnicDelaysChartControl1.MainTitle = ""
        Me.PyrotechnicDelaysChartControl1.MaxNumberOfGroups = 4
        Me.PyrotechnicDelaysChartControl1.Name = "PyrotechnicDelaysChartControl1"
        Me.PyrotechnicDelaysChartControl1.PreventNonNumericPaste = False
        Me.PyrotechnicDelaysChartControl1.RetainEmptyEntries = False
        '
        'btn_pyrotechnic_add
        '
        resources.ApplyResources(Me.btn_pyrotechnic_add, "btn_pyrotechnic_add")
        Me.btn_pyrotechnic_add.Name = "btn_pyrotechnic_add"
        '
        'btn_pyrotechnic_delete
        '
        resources.ApplyResources(Me.btn_pyrotechnic_delete, "btn_pyrotechnic_delete")
        Me.btn_pyrotechnic_delete.Name = "btn_pyrotechnic_delete"
        '
        'lbl_comments
        '
        resources.ApplyResources(Me.lbl_comments, "lbl_comments")
        Me.lbl_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_comments.Name = "lbl_comments"
        '
        'panel_identification
        '
        Me.panel_identification.BackColor = System.Drawing.Color.Transparent
        Me.panel_identification.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_identification.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_identification.Controls.Add(Me.Label10)
        Me.panel_identification.Controls.Add(Me.DetonatorColorPicker)
        Me.panel_identification.Controls.Add(Me.grid_name_and_id)
        Me.panel_identification.Controls.Add(Me.Label6)
        Me.panel_identification.Controls.Add(Me.Label36)
        Me.panel_identification.Controls.Add(Me.Label9)
        Me.panel_identification.Controls.Add(Me.PictureBox1)
        Me.panel_identification.Controls.Add(Me.ManufacturerNameTextBox)
        Me.panel_identification.Controls.Add(Me.MiningMethodTextBox)
        Me.panel_identification.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_identification.DrawTitleBox = False
        resources.ApplyResources(Me.panel_identification, "panel_identification")
        Me.panel_identification.Name = "panel_identification"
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
        Me.panel_identification.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_identification.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label10.Name = "Label10"
        '
        'DetonatorColorPicker
        '
        Me.DetonatorColorPicker.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DetonatorColorPicker.AllowNoColor = False
        Me.DetonatorColorPicker.ColorIndicatorPadding = 2
        Me.DetonatorColorPicker.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.DetonatorColorPicker.FocusCuesEnabled = False
        Me.DetonatorColorPicker.Image = CType(resources.GetObject("DetonatorColorPicker.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.DetonatorColorPicker, "DetonatorColorPicker")
        Me.DetonatorColorPicker.Name = "DetonatorColorPicker"
        Me.DetonatorColorPicker.SelectedColor = System.Drawing.Color.Transparent
        Me.DetonatorColorPicker.ShowTransparencyOptions = False
        Me.DetonatorColorPicker.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DetonatorColorPicker.TextColor = System.Drawing.Color.Black
        '
        'grid_name_and_id
        '
        resources.ApplyResources(Me.grid_name_and_id, "grid_name_and_id")
        Me.grid_name_and_id.Name = "grid_name_and_id"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Name = "Label6"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label36.Name = "Label36"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label9.Name = "Label9"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.AEGIS_ExplosiveSuppliers_48x48
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'ManufacturerNameTextBox
        '
        Me.ManufacturerNameTextBox.Border.Class = "TextBoxBorder"
        Me.ManufacturerNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManufacturerNameTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.ManufacturerNameTextBox, "ManufacturerNameTextBox")
        Me.ManufacturerNameTextBox.Name = "ManufacturerNameTextBox"
        Me.ManufacturerNameTextBox.PreventEnterBeep = True
        '
        'MiningMethodTextBox
        '
        Me.MiningMethodTextBox.Border.Class = "TextBoxBorder"
        Me.MiningMethodTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MiningMethodTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.MiningMethodTextBox, "MiningMethodTextBox")
        Me.MiningMethodTextBox.Name = "MiningMethodTextBox"
        Me.MiningMethodTextBox.PreventEnterBeep = True
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'DetonatorForm3
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "DetonatorForm3"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_characteristics.ResumeLayout(False)
        Me.panel_characteristics.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_leg_lengths.ResumeLayout(False)
        Me.panel_pyro.ResumeLayout(False)
        Me.panel_identification.ResumeLayout(False)
        Me.panel_identification.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_comments As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_identification As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ManufacturerNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents MiningMethodTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label36 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_characteristics As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ColorTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_leg_lengths As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents btn_leg_length_add As Aegis.SmallAddRowButton
    Friend WithEvents btn_leg_length_remove As Aegis.SmallDeleteRowButton
    Friend WithEvents panel_pyro As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents btn_pyrotechnic_add As Aegis.SmallAddRowButton
    Friend WithEvents btn_pyrotechnic_delete As Aegis.SmallDeleteRowButton
    Friend WithEvents rdo_eletronic_delay As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents rdo_non_electronic As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents dui_max_delay As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelMaximumDelay As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_delay_scatter As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelScatter As DevComponents.DotNetBar.LabelX
    Friend WithEvents bar_top As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_options As Aegis.SmallSettingsMenuButtonItem
    Friend WithEvents btn_increase_digits As Aegis.SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As Aegis.SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_copy As Aegis.SmallCopyMenuButtonItem
    Friend WithEvents btn_help As Aegis.SmallHelpButtonItem
    Friend WithEvents LegLengthsChartControl1 As Aegis.LegLengthsChartControl
    Friend WithEvents txt_comments1 As CalteNor.EnhancedRichTextbox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dui_slack As CalteNor.DoubleUnitInput3
    Friend WithEvents grid_name_and_id As Aegis.NameAndIDGrid
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetonatorColorPicker As CalteNor.CustomColorPickerButton
    Friend WithEvents PyrotechnicDelaysChartControl1 As Aegis.PyrotechnicDelaysChartControl
    Friend WithEvents btn_save_to_db As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

End Class

End Namespace
