Imports DevComponents.DotNetBar
Imports Stroma.Grid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectForm5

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProjectForm5))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.AddProjectNameButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.AddKeyWordsButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.AddAuthorButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.AddDescriptionButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.LaunchDatamanagerButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.PrintButton2 = New DevComponents.DotNetBar.ButtonItem
        Me.PrintPreviewMenuItem2 = New DevComponents.DotNetBar.ButtonItem
        Me.CopyToClipboardMenuItem2 = New DevComponents.DotNetBar.ButtonItem
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.LocationNameComboBox2 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.BrowseButton2 = New DevComponents.DotNetBar.ButtonX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ImperialRadioButton2 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.MetricRadioButton2 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.ClearCachedSettingsCheckBox2 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX
        Me.OkButton = New DevComponents.DotNetBar.ButtonX
        Me.LocationTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.ProjectNameTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.GroupBox1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.NameTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.KeywordsTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.Label5 = New DevComponents.DotNetBar.LabelX
        Me.DescriptionTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.Label4 = New DevComponents.DotNetBar.LabelX
        Me.Label3 = New DevComponents.DotNetBar.LabelX
        Me.Label16 = New DevComponents.DotNetBar.LabelX
        Me.GroupBox3 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.MineContactGrid = New Stroma.Grid.GridControl
        Me.Label15 = New DevComponents.DotNetBar.LabelX
        Me.Label14 = New DevComponents.DotNetBar.LabelX
        Me.MineLevelTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.OreBodyTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.WorkPlaceTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.Label13 = New DevComponents.DotNetBar.LabelX
        Me.Label11 = New DevComponents.DotNetBar.LabelX
        Me.DivisionTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.Label2 = New DevComponents.DotNetBar.LabelX
        Me.Label12 = New DevComponents.DotNetBar.LabelX
        Me.StopeTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ActiveMineComboBox2 = New DevComponents.DotNetBar.ComboBoxItem
        Me.MineIDLabel2 = New DevComponents.DotNetBar.LabelItem
        Me.PanelEx1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'AddProjectNameButton2
        '
        Me.AddProjectNameButton2.Icon = CType(resources.GetObject("AddProjectNameButton2.Icon"), System.Drawing.Icon)
        Me.AddProjectNameButton2.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Large
        Me.AddProjectNameButton2.Name = "AddProjectNameButton2"
        Me.AddProjectNameButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddProjectNameButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddProjectNameButton2.SuperTooltip"), resources.GetString("AddProjectNameButton2.SuperTooltip1"), resources.GetString("AddProjectNameButton2.SuperTooltip2"), My.Resources.Resources.textfield_rename_32x32, My.Resources.Resources.help_16x16, CType(resources.GetObject("AddProjectNameButton2.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddProjectNameButton2.SuperTooltip4"), Boolean), CType(resources.GetObject("AddProjectNameButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("AddProjectNameButton2.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.AddProjectNameButton2, "AddProjectNameButton2")
        '
        'AddKeyWordsButton2
        '
        Me.AddKeyWordsButton2.BeginGroup = True
        Me.AddKeyWordsButton2.Image = My.Resources.Resources.tag_blue_32x32
        Me.AddKeyWordsButton2.Name = "AddKeyWordsButton2"
        Me.AddKeyWordsButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddKeyWordsButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddKeyWordsButton2.SuperTooltip"), resources.GetString("AddKeyWordsButton2.SuperTooltip1"), resources.GetString("AddKeyWordsButton2.SuperTooltip2"), My.Resources.Resources.tag_blue_32x32, CType(resources.GetObject("AddKeyWordsButton2.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddKeyWordsButton2.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddKeyWordsButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("AddKeyWordsButton2.SuperTooltip6"), Boolean), CType(resources.GetObject("AddKeyWordsButton2.SuperTooltip7"), System.Drawing.Size)))
        resources.ApplyResources(Me.AddKeyWordsButton2, "AddKeyWordsButton2")
        '
        'AddAuthorButton2
        '
        Me.AddAuthorButton2.Image = My.Resources.Resources.user_32x32
        Me.AddAuthorButton2.Name = "AddAuthorButton2"
        Me.AddAuthorButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddAuthorButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddAuthorButton2.SuperTooltip"), resources.GetString("AddAuthorButton2.SuperTooltip1"), resources.GetString("AddAuthorButton2.SuperTooltip2"), My.Resources.Resources.user_32x32, CType(resources.GetObject("AddAuthorButton2.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddAuthorButton2.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddAuthorButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("AddAuthorButton2.SuperTooltip6"), Boolean), CType(resources.GetObject("AddAuthorButton2.SuperTooltip7"), System.Drawing.Size)))
        resources.ApplyResources(Me.AddAuthorButton2, "AddAuthorButton2")
        '
        'AddDescriptionButton2
        '
        Me.AddDescriptionButton2.Image = My.Resources.Resources.document_text_info_32x32
        Me.AddDescriptionButton2.Name = "AddDescriptionButton2"
        Me.AddDescriptionButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddDescriptionButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddDescriptionButton2.SuperTooltip"), resources.GetString("AddDescriptionButton2.SuperTooltip1"), resources.GetString("AddDescriptionButton2.SuperTooltip2"), My.Resources.Resources.document_text_info_32x32, CType(resources.GetObject("AddDescriptionButton2.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddDescriptionButton2.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddDescriptionButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("AddDescriptionButton2.SuperTooltip6"), Boolean), CType(resources.GetObject("AddDescriptionButton2.SuperTooltip7"), System.Drawing.Size)))
        resources.ApplyResources(Me.AddDescriptionButton2, "AddDescriptionButton2")
        '
        'LaunchDatamanagerButton2
        '
        Me.LaunchDatamanagerButton2.BeginGroup = True
        Me.LaunchDatamanagerButton2.Image = My.Resources.Resources.database_edit_32x32
        Me.LaunchDatamanagerButton2.Name = "LaunchDatamanagerButton2"
        Me.LaunchDatamanagerButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.LaunchDatamanagerButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("LaunchDatamanagerButton2.SuperTooltip"), resources.GetString("LaunchDatamanagerButton2.SuperTooltip1"), resources.GetString("LaunchDatamanagerButton2.SuperTooltip2"), My.Resources.Resources.database_edit_32x32, CType(resources.GetObject("LaunchDatamanagerButton2.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("LaunchDatamanagerButton2.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("LaunchDatamanagerButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("LaunchDatamanagerButton2.SuperTooltip6"), Boolean), CType(resources.GetObject("LaunchDatamanagerButton2.SuperTooltip7"), System.Drawing.Size)))
        resources.ApplyResources(Me.LaunchDatamanagerButton2, "LaunchDatamanagerButton2")
        '
        'PrintButton2
        '
        Me.PrintButton2.BeginGroup = True
        Me.PrintButton2.Image = My.Resources.Resources.print_32x32
        Me.PrintButton2.Name = "PrintButton2"
        Me.PrintButton2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintPreviewMenuItem2, Me.CopyToClipboardMenuItem2})
        Me.PrintButton2.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.PrintButton2, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PrintButton2.SuperTooltip"), resources.GetString("PrintButton2.SuperTooltip1"), resources.GetString("PrintButton2.SuperTooltip2"), My.Resources.Resources.print_48x48, CType(resources.GetObject("PrintButton2.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PrintButton2.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("PrintButton2.SuperTooltip5"), Boolean), CType(resources.GetObject("PrintButton2.SuperTooltip6"), Boolean), CType(resources.GetObject("PrintButton2.SuperTooltip7"), System.Drawing.Size)))
        resources.ApplyResources(Me.PrintButton2, "PrintButton2")
        '
        'PrintPreviewMenuItem2
        '
        Me.PrintPreviewMenuItem2.Name = "PrintPreviewMenuItem2"
        resources.ApplyResources(Me.PrintPreviewMenuItem2, "PrintPreviewMenuItem2")
        '
        'CopyToClipboardMenuItem2
        '
        Me.CopyToClipboardMenuItem2.Name = "CopyToClipboardMenuItem2"
        resources.ApplyResources(Me.CopyToClipboardMenuItem2, "CopyToClipboardMenuItem2")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PictureBox2)
        Me.PanelEx1.Controls.Add(Me.LocationNameComboBox2)
        Me.PanelEx1.Controls.Add(Me.BrowseButton2)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.Controls.Add(Me.LocationTextbox)
        Me.PanelEx1.Controls.Add(Me.ProjectNameTextBox)
        Me.PanelEx1.Controls.Add(Me.GroupBox1)
        Me.PanelEx1.Controls.Add(Me.Label16)
        Me.PanelEx1.Controls.Add(Me.GroupBox3)
        Me.PanelEx1.Controls.Add(Me.Label15)
        Me.PanelEx1.Controls.Add(Me.Label14)
        Me.PanelEx1.Controls.Add(Me.MineLevelTextbox)
        Me.PanelEx1.Controls.Add(Me.OreBodyTextbox)
        Me.PanelEx1.Controls.Add(Me.WorkPlaceTextbox)
        Me.PanelEx1.Controls.Add(Me.Label13)
        Me.PanelEx1.Controls.Add(Me.Label11)
        Me.PanelEx1.Controls.Add(Me.DivisionTextbox)
        Me.PanelEx1.Controls.Add(Me.Label2)
        Me.PanelEx1.Controls.Add(Me.Label12)
        Me.PanelEx1.Controls.Add(Me.StopeTextbox)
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
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.people_worker_design_64x64
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'LocationNameComboBox2
        '
        Me.LocationNameComboBox2.DisplayMember = "Text"
        Me.LocationNameComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        resources.ApplyResources(Me.LocationNameComboBox2, "LocationNameComboBox2")
        Me.LocationNameComboBox2.FormattingEnabled = True
        Me.LocationNameComboBox2.Name = "LocationNameComboBox2"
        Me.LocationNameComboBox2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'BrowseButton2
        '
        Me.BrowseButton2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton2.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.BrowseButton2, "BrowseButton2")
        Me.BrowseButton2.Name = "BrowseButton2"
        Me.BrowseButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel1.Controls.Add(Me.ImperialRadioButton2)
        Me.GroupPanel1.Controls.Add(Me.MetricRadioButton2)
        Me.GroupPanel1.Controls.Add(Me.ClearCachedSettingsCheckBox2)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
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
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ImperialRadioButton2
        '
        resources.ApplyResources(Me.ImperialRadioButton2, "ImperialRadioButton2")
        Me.ImperialRadioButton2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ImperialRadioButton2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ImperialRadioButton2.Name = "ImperialRadioButton2"
        Me.ImperialRadioButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'MetricRadioButton2
        '
        resources.ApplyResources(Me.MetricRadioButton2, "MetricRadioButton2")
        Me.MetricRadioButton2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetricRadioButton2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.MetricRadioButton2.Name = "MetricRadioButton2"
        Me.MetricRadioButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ClearCachedSettingsCheckBox2
        '
        Me.ClearCachedSettingsCheckBox2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ClearCachedSettingsCheckBox2, "ClearCachedSettingsCheckBox2")
        Me.ClearCachedSettingsCheckBox2.Name = "ClearCachedSettingsCheckBox2"
        Me.ClearCachedSettingsCheckBox2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Name = "OkButton"
        '
        'LocationTextbox
        '
        Me.LocationTextbox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.LocationTextbox, "LocationTextbox")
        Me.LocationTextbox.Name = "LocationTextbox"
        Me.LocationTextbox.PasteEventHandler = Nothing
        Me.LocationTextbox.ValidatingEventHandler = Nothing
        '
        'ProjectNameTextBox
        '
        Me.ProjectNameTextBox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.ProjectNameTextBox, "ProjectNameTextBox")
        Me.ProjectNameTextBox.Name = "ProjectNameTextBox"
        Me.ProjectNameTextBox.PasteEventHandler = Nothing
        Me.ProjectNameTextBox.ValidatingEventHandler = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupBox1.Controls.Add(Me.NameTextbox)
        Me.GroupBox1.Controls.Add(Me.KeywordsTextbox)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.DescriptionTextBox)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupBox1.DrawTitleBox = False
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        '
        '
        '
        Me.GroupBox1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupBox1.Style.BackColorGradientAngle = 90
        Me.GroupBox1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox1.Style.BorderBottomWidth = 1
        Me.GroupBox1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupBox1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox1.Style.BorderLeftWidth = 1
        Me.GroupBox1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox1.Style.BorderRightWidth = 1
        Me.GroupBox1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox1.Style.BorderTopWidth = 1
        Me.GroupBox1.Style.CornerDiameter = 4
        Me.GroupBox1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupBox1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        '
        '
        '
        Me.GroupBox1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupBox1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'NameTextbox
        '
        Me.NameTextbox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.NameTextbox, "NameTextbox")
        Me.NameTextbox.Name = "NameTextbox"
        Me.NameTextbox.PasteEventHandler = Nothing
        Me.NameTextbox.ValidatingEventHandler = Nothing
        '
        'KeywordsTextbox
        '
        Me.KeywordsTextbox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.KeywordsTextbox, "KeywordsTextbox")
        Me.KeywordsTextbox.Name = "KeywordsTextbox"
        Me.KeywordsTextbox.PasteEventHandler = Nothing
        Me.KeywordsTextbox.ValidatingEventHandler = Nothing
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        Me.Label5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.DescriptionTextBox, "DescriptionTextBox")
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.PasteEventHandler = Nothing
        Me.DescriptionTextBox.ValidatingEventHandler = Nothing
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Name = "Label4"
        Me.Label4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
        Me.Label3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label16.Name = "Label16"
        Me.Label16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'GroupBox3
        '
        Me.GroupBox3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupBox3.Controls.Add(Me.MineContactGrid)
        Me.GroupBox3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupBox3.DrawTitleBox = False
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        '
        '
        '
        Me.GroupBox3.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupBox3.Style.BackColorGradientAngle = 90
        Me.GroupBox3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox3.Style.BorderBottomWidth = 1
        Me.GroupBox3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupBox3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox3.Style.BorderLeftWidth = 1
        Me.GroupBox3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox3.Style.BorderRightWidth = 1
        Me.GroupBox3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupBox3.Style.BorderTopWidth = 1
        Me.GroupBox3.Style.CornerDiameter = 4
        Me.GroupBox3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupBox3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        '
        '
        '
        Me.GroupBox3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupBox3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'MineContactGrid
        '
        Me.MineContactGrid.AllowEdit = True
        Me.MineContactGrid.AllowMultipleSelection = True
        resources.ApplyResources(Me.MineContactGrid, "MineContactGrid")
        Me.MineContactGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MineContactGrid.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.MineContactGrid.DataSource = Nothing
        Me.MineContactGrid.DefaultRowHeight = 0
        Me.MineContactGrid.DisplayBaseUnits = False
        Me.MineContactGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.MineContactGrid.GridTitle = Nothing
        Me.MineContactGrid.HScrollOffset = 0
        Me.MineContactGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.MineContactGrid.Name = "MineContactGrid"
        Me.MineContactGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.MineContactGrid.ShowCheckBoxes = False
        Me.MineContactGrid.ShowColumnHeaders = True
        Me.MineContactGrid.ShowRowHeaders = False
        Me.MineContactGrid.VScrollOffset = 0
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        Me.Label15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label14.Name = "Label14"
        Me.Label14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'MineLevelTextbox
        '
        resources.ApplyResources(Me.MineLevelTextbox, "MineLevelTextbox")
        Me.MineLevelTextbox.KeyPressEventHandler = Nothing
        Me.MineLevelTextbox.Name = "MineLevelTextbox"
        Me.MineLevelTextbox.PasteEventHandler = Nothing
        Me.MineLevelTextbox.ValidatingEventHandler = Nothing
        '
        'OreBodyTextbox
        '
        resources.ApplyResources(Me.OreBodyTextbox, "OreBodyTextbox")
        Me.OreBodyTextbox.KeyPressEventHandler = Nothing
        Me.OreBodyTextbox.Name = "OreBodyTextbox"
        Me.OreBodyTextbox.PasteEventHandler = Nothing
        Me.OreBodyTextbox.ValidatingEventHandler = Nothing
        '
        'WorkPlaceTextbox
        '
        resources.ApplyResources(Me.WorkPlaceTextbox, "WorkPlaceTextbox")
        Me.WorkPlaceTextbox.KeyPressEventHandler = Nothing
        Me.WorkPlaceTextbox.Name = "WorkPlaceTextbox"
        Me.WorkPlaceTextbox.PasteEventHandler = Nothing
        Me.WorkPlaceTextbox.ValidatingEventHandler = Nothing
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label13.Name = "Label13"
        Me.Label13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label11.Name = "Label11"
        Me.Label11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DivisionTextbox
        '
        resources.ApplyResources(Me.DivisionTextbox, "DivisionTextbox")
        Me.DivisionTextbox.KeyPressEventHandler = Nothing
        Me.DivisionTextbox.Name = "DivisionTextbox"
        Me.DivisionTextbox.PasteEventHandler = Nothing
        Me.DivisionTextbox.ValidatingEventHandler = Nothing
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label2.Name = "Label2"
        Me.Label2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        Me.Label12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'StopeTextbox
        '
        resources.ApplyResources(Me.StopeTextbox, "StopeTextbox")
        Me.StopeTextbox.KeyPressEventHandler = Nothing
        Me.StopeTextbox.Name = "StopeTextbox"
        Me.StopeTextbox.PasteEventHandler = Nothing
        Me.StopeTextbox.ValidatingEventHandler = Nothing
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundHoverEnabled = False
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddProjectNameButton2, Me.AddKeyWordsButton2, Me.AddAuthorButton2, Me.AddDescriptionButton2, Me.LaunchDatamanagerButton2, Me.LabelItem1, Me.ItemContainer1, Me.MineIDLabel2, Me.PrintButton2})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        '
        '
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'LabelItem1
        '
        Me.LabelItem1.BeginGroup = True
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingLeft = 4
        Me.LabelItem1.PaddingTop = 8
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.ResizeItemsToFit = False
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ActiveMineComboBox2})
        '
        '
        '
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleVisible = False
        Me.ItemContainer1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ActiveMineComboBox2
        '
        Me.ActiveMineComboBox2.ComboWidth = 175
        Me.ActiveMineComboBox2.DropDownHeight = 200
        Me.ActiveMineComboBox2.DropDownWidth = 200
        Me.ActiveMineComboBox2.Name = "ActiveMineComboBox2"
        resources.ApplyResources(Me.ActiveMineComboBox2, "ActiveMineComboBox2")
        '
        'MineIDLabel2
        '
        Me.MineIDLabel2.BeginGroup = True
        Me.MineIDLabel2.Name = "MineIDLabel2"
        Me.MineIDLabel2.PaddingLeft = 4
        Me.MineIDLabel2.PaddingRight = 4
        resources.ApplyResources(Me.MineIDLabel2, "MineIDLabel2")
        '
        'ProjectForm5
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProjectForm5"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DescriptionTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents KeywordsTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NameTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents MineContactGrid As Stroma.Grid.GridControl
    Friend WithEvents MineLevelTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents OreBodyTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StopeTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents DivisionTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents WorkPlaceTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents LocationTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents ProjectNameTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Private WithEvents GroupBox1 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Private WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Private WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label13 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Private WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Private WithEvents GroupBox3 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents AddProjectNameButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents AddKeyWordsButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents AddAuthorButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents AddDescriptionButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents LaunchDatamanagerButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents ActiveMineComboBox2 As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents MineIDLabel2 As DevComponents.DotNetBar.LabelItem
    Private WithEvents PrintButton2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents PrintPreviewMenuItem2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents CopyToClipboardMenuItem2 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ClearCachedSettingsCheckBox2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents ImperialRadioButton2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents MetricRadioButton2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents BrowseButton2 As DevComponents.DotNetBar.ButtonX
    Private WithEvents LocationNameComboBox2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
