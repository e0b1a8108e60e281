Partial Class slot_blast
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(slot_blast))
        Dim DoubleMinMaxComparer8 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ExplosiveCombobox = New System.Windows.Forms.ComboBox()
        Me.PrimerComboBox = New System.Windows.Forms.ComboBox()
        Me.DetonatorCombobox = New System.Windows.Forms.ComboBox()
        Me.CreateBlastAndIsosurfaceButton = New System.Windows.Forms.Button()
        Me.SearchVolumeButton = New System.Windows.Forms.Button()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.RefreshBlastsButton = New System.Windows.Forms.Button()
        Me.DeleteBlastsButton = New System.Windows.Forms.Button()
        Me.BlastListBox = New System.Windows.Forms.ListBox()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.VolumeSummaryButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl()
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel()
        Me.ChangeProductsButton = New System.Windows.Forms.Button()
        Me.VolumeFromChargesButton = New System.Windows.Forms.Button()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.StemmingTextbox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChargeCollarTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PlugDistanceTextBox = New System.Windows.Forms.TextBox()
        Me.MinimumChargeLengthTextBox = New System.Windows.Forms.TextBox()
        Me.BlastFromChargesButton = New System.Windows.Forms.Button()
        Me.RemoveChargesButton = New System.Windows.Forms.Button()
        Me.AddChargesButton = New System.Windows.Forms.Button()
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel()
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel4 = New DevComponents.DotNetBar.TabControlPanel()
        Me.TabItem4 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel3 = New DevComponents.DotNetBar.TabControlPanel()
        Me.gp_meshing = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ColorCombobox1 = New CalteNor.CustomColorPickerButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.isoDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.resolutionUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.IntactVolumeAdjustmentFactorTextbox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.VolumeToleranceTextbox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SearchVolumeTextbox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SwellFactorTextbox = New System.Windows.Forms.TextBox()
        Me.TabItem3 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.LogTextbox = New System.Windows.Forms.TextBox()
        Me.ScenariosTree = New SelectableRingObjectsTree(Me.components)
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.AddTimeDeltaButton = New System.Windows.Forms.Button()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel2.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.TabControlPanel1.SuspendLayout()
        Me.TabControlPanel4.SuspendLayout()
        Me.TabControlPanel3.SuspendLayout()
        Me.gp_meshing.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Rock Formation:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Explosive(s):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "D-Line Detonator:"
        '
        'ExplosiveCombobox
        '
        Me.ExplosiveCombobox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExplosiveCombobox.FormattingEnabled = True
        Me.ExplosiveCombobox.Location = New System.Drawing.Point(98, 2)
        Me.ExplosiveCombobox.Name = "ExplosiveCombobox"
        Me.ExplosiveCombobox.Size = New System.Drawing.Size(216, 21)
        Me.ExplosiveCombobox.TabIndex = 1
        '
        'PrimerComboBox
        '
        Me.PrimerComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrimerComboBox.FormattingEnabled = True
        Me.PrimerComboBox.Location = New System.Drawing.Point(98, 29)
        Me.PrimerComboBox.Name = "PrimerComboBox"
        Me.PrimerComboBox.Size = New System.Drawing.Size(216, 21)
        Me.PrimerComboBox.TabIndex = 3
        '
        'DetonatorCombobox
        '
        Me.DetonatorCombobox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetonatorCombobox.FormattingEnabled = True
        Me.DetonatorCombobox.Location = New System.Drawing.Point(98, 56)
        Me.DetonatorCombobox.Name = "DetonatorCombobox"
        Me.DetonatorCombobox.Size = New System.Drawing.Size(216, 21)
        Me.DetonatorCombobox.TabIndex = 5
        '
        'CreateBlastAndIsosurfaceButton
        '
        Me.CreateBlastAndIsosurfaceButton.Location = New System.Drawing.Point(3, 3)
        Me.CreateBlastAndIsosurfaceButton.Name = "CreateBlastAndIsosurfaceButton"
        Me.CreateBlastAndIsosurfaceButton.Size = New System.Drawing.Size(99, 23)
        Me.CreateBlastAndIsosurfaceButton.TabIndex = 2
        Me.CreateBlastAndIsosurfaceButton.Text = "Create Blast"
        Me.CreateBlastAndIsosurfaceButton.UseVisualStyleBackColor = True
        '
        'SearchVolumeButton
        '
        Me.SearchVolumeButton.Location = New System.Drawing.Point(3, 3)
        Me.SearchVolumeButton.Name = "SearchVolumeButton"
        Me.SearchVolumeButton.Size = New System.Drawing.Size(65, 23)
        Me.SearchVolumeButton.TabIndex = 0
        Me.SearchVolumeButton.Text = "Search"
        Me.SearchVolumeButton.UseVisualStyleBackColor = True
        '
        'GroupPanel1
        '
        Me.GroupPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.Label4)
        Me.GroupPanel1.Controls.Add(Me.Label5)
        Me.GroupPanel1.Controls.Add(Me.Label6)
        Me.GroupPanel1.Controls.Add(Me.ExplosiveCombobox)
        Me.GroupPanel1.Controls.Add(Me.PrimerComboBox)
        Me.GroupPanel1.Controls.Add(Me.DetonatorCombobox)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(6, 5)
        Me.GroupPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(319, 102)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 1
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.TabIndex = 1
        Me.GroupPanel1.Text = "Information"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        Me.ProgressBar1.Location = New System.Drawing.Point(74, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(231, 23)
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.TextVisible = True
        '
        'GroupPanel5
        '
        Me.GroupPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel5.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel5.Controls.Add(Me.SearchVolumeButton)
        Me.GroupPanel5.Controls.Add(Me.ProgressBar1)
        Me.GroupPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Location = New System.Drawing.Point(6, 189)
        Me.GroupPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupPanel5.Name = "GroupPanel5"
        Me.GroupPanel5.Size = New System.Drawing.Size(314, 53)
        '
        '
        '
        Me.GroupPanel5.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel5.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 1
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.TabIndex = 6
        Me.GroupPanel5.Text = "Search"
        '
        'RefreshBlastsButton
        '
        Me.RefreshBlastsButton.Location = New System.Drawing.Point(108, 3)
        Me.RefreshBlastsButton.Name = "RefreshBlastsButton"
        Me.RefreshBlastsButton.Size = New System.Drawing.Size(71, 23)
        Me.RefreshBlastsButton.TabIndex = 5
        Me.RefreshBlastsButton.Text = "Refresh"
        Me.RefreshBlastsButton.UseVisualStyleBackColor = True
        '
        'DeleteBlastsButton
        '
        Me.DeleteBlastsButton.Location = New System.Drawing.Point(3, 32)
        Me.DeleteBlastsButton.Name = "DeleteBlastsButton"
        Me.DeleteBlastsButton.Size = New System.Drawing.Size(85, 23)
        Me.DeleteBlastsButton.TabIndex = 4
        Me.DeleteBlastsButton.Text = "Delete Blast(s)"
        Me.DeleteBlastsButton.UseVisualStyleBackColor = True
        '
        'BlastListBox
        '
        Me.BlastListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlastListBox.FormattingEnabled = True
        Me.BlastListBox.IntegralHeight = False
        Me.BlastListBox.Location = New System.Drawing.Point(3, 60)
        Me.BlastListBox.Name = "BlastListBox"
        Me.BlastListBox.Size = New System.Drawing.Size(299, 162)
        Me.BlastListBox.TabIndex = 3
        '
        'GroupPanel4
        '
        Me.GroupPanel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.AddTimeDeltaButton)
        Me.GroupPanel4.Controls.Add(Me.VolumeSummaryButton)
        Me.GroupPanel4.Controls.Add(Me.BlastListBox)
        Me.GroupPanel4.Controls.Add(Me.DeleteBlastsButton)
        Me.GroupPanel4.Controls.Add(Me.CreateBlastAndIsosurfaceButton)
        Me.GroupPanel4.Controls.Add(Me.RefreshBlastsButton)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Location = New System.Drawing.Point(10, 1)
        Me.GroupPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(307, 242)
        '
        '
        '
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 1
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.TabIndex = 8
        Me.GroupPanel4.Text = "Blasts"
        '
        'VolumeSummaryButton
        '
        Me.VolumeSummaryButton.Location = New System.Drawing.Point(185, 3)
        Me.VolumeSummaryButton.Name = "VolumeSummaryButton"
        Me.VolumeSummaryButton.Size = New System.Drawing.Size(98, 23)
        Me.VolumeSummaryButton.TabIndex = 6
        Me.VolumeSummaryButton.Text = "Volume Summary"
        Me.VolumeSummaryButton.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.CanReorderTabs = True
        Me.TabControl1.Controls.Add(Me.TabControlPanel4)
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Controls.Add(Me.TabControlPanel3)
        Me.TabControl1.Location = New System.Drawing.Point(401, 7)
        Me.TabControl1.MultiLinePanelAlignSelectedTab = False
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.SelectedTabIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(329, 279)
        Me.TabControl1.Style = DevComponents.DotNetBar.eTabStripStyle.SimulatedTheme
        Me.TabControl1.TabIndex = 9
        Me.TabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl1.Tabs.Add(Me.TabItem1)
        Me.TabControl1.Tabs.Add(Me.TabItem2)
        Me.TabControl1.Tabs.Add(Me.TabItem3)
        Me.TabControl1.Tabs.Add(Me.TabItem4)
        Me.TabControl1.Text = "TabControl1"
        '
        'TabControlPanel2
        '
        Me.TabControlPanel2.Controls.Add(Me.ChangeProductsButton)
        Me.TabControlPanel2.Controls.Add(Me.VolumeFromChargesButton)
        Me.TabControlPanel2.Controls.Add(Me.GroupPanel3)
        Me.TabControlPanel2.Controls.Add(Me.BlastFromChargesButton)
        Me.TabControlPanel2.Controls.Add(Me.RemoveChargesButton)
        Me.TabControlPanel2.Controls.Add(Me.AddChargesButton)
        Me.TabControlPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel2.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel2.Size = New System.Drawing.Size(329, 254)
        '
        '
        '
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.Style.GradientAngle = 90
        Me.TabControlPanel2.TabIndex = 19
        Me.TabControlPanel2.TabItem = Me.TabItem2
        Me.TabControlPanel2.Text = "Charges"
        '
        'ChangeProductsButton
        '
        Me.ChangeProductsButton.Location = New System.Drawing.Point(6, 206)
        Me.ChangeProductsButton.Name = "ChangeProductsButton"
        Me.ChangeProductsButton.Size = New System.Drawing.Size(143, 23)
        Me.ChangeProductsButton.TabIndex = 13
        Me.ChangeProductsButton.Text = "Change Products..."
        Me.ChangeProductsButton.UseVisualStyleBackColor = True
        '
        'VolumeFromChargesButton
        '
        Me.VolumeFromChargesButton.Location = New System.Drawing.Point(128, 148)
        Me.VolumeFromChargesButton.Name = "VolumeFromChargesButton"
        Me.VolumeFromChargesButton.Size = New System.Drawing.Size(130, 23)
        Me.VolumeFromChargesButton.TabIndex = 12
        Me.VolumeFromChargesButton.Text = "Volume From Charges"
        Me.VolumeFromChargesButton.UseVisualStyleBackColor = True
        '
        'GroupPanel3
        '
        Me.GroupPanel3.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.Label10)
        Me.GroupPanel3.Controls.Add(Me.StemmingTextbox)
        Me.GroupPanel3.Controls.Add(Me.Label1)
        Me.GroupPanel3.Controls.Add(Me.ChargeCollarTextBox)
        Me.GroupPanel3.Controls.Add(Me.Label2)
        Me.GroupPanel3.Controls.Add(Me.Label3)
        Me.GroupPanel3.Controls.Add(Me.PlugDistanceTextBox)
        Me.GroupPanel3.Controls.Add(Me.MinimumChargeLengthTextBox)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Location = New System.Drawing.Point(5, 1)
        Me.GroupPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(204, 134)
        '
        '
        '
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 1
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.TabIndex = 10
        Me.GroupPanel3.Text = "Charge Creation:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Stemming:"
        '
        'StemmingTextbox
        '
        Me.StemmingTextbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StemmingTextbox.Location = New System.Drawing.Point(143, 86)
        Me.StemmingTextbox.Name = "StemmingTextbox"
        Me.StemmingTextbox.Size = New System.Drawing.Size(54, 20)
        Me.StemmingTextbox.TabIndex = 7
        Me.StemmingTextbox.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Charge Collar:"
        '
        'ChargeCollarTextBox
        '
        Me.ChargeCollarTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChargeCollarTextBox.Location = New System.Drawing.Point(143, 8)
        Me.ChargeCollarTextBox.Name = "ChargeCollarTextBox"
        Me.ChargeCollarTextBox.Size = New System.Drawing.Size(54, 20)
        Me.ChargeCollarTextBox.TabIndex = 1
        Me.ChargeCollarTextBox.Text = "0.6096"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Minimum Charge Length:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Plug Distance:"
        '
        'PlugDistanceTextBox
        '
        Me.PlugDistanceTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlugDistanceTextBox.Location = New System.Drawing.Point(143, 60)
        Me.PlugDistanceTextBox.Name = "PlugDistanceTextBox"
        Me.PlugDistanceTextBox.Size = New System.Drawing.Size(54, 20)
        Me.PlugDistanceTextBox.TabIndex = 5
        Me.PlugDistanceTextBox.Text = "0"
        '
        'MinimumChargeLengthTextBox
        '
        Me.MinimumChargeLengthTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinimumChargeLengthTextBox.Location = New System.Drawing.Point(143, 34)
        Me.MinimumChargeLengthTextBox.Name = "MinimumChargeLengthTextBox"
        Me.MinimumChargeLengthTextBox.Size = New System.Drawing.Size(54, 20)
        Me.MinimumChargeLengthTextBox.TabIndex = 3
        Me.MinimumChargeLengthTextBox.Text = "4.6"
        '
        'BlastFromChargesButton
        '
        Me.BlastFromChargesButton.Location = New System.Drawing.Point(6, 177)
        Me.BlastFromChargesButton.Name = "BlastFromChargesButton"
        Me.BlastFromChargesButton.Size = New System.Drawing.Size(143, 23)
        Me.BlastFromChargesButton.TabIndex = 11
        Me.BlastFromChargesButton.Text = "Blast From Charges"
        Me.BlastFromChargesButton.UseVisualStyleBackColor = True
        '
        'RemoveChargesButton
        '
        Me.RemoveChargesButton.Location = New System.Drawing.Point(155, 206)
        Me.RemoveChargesButton.Name = "RemoveChargesButton"
        Me.RemoveChargesButton.Size = New System.Drawing.Size(115, 23)
        Me.RemoveChargesButton.TabIndex = 9
        Me.RemoveChargesButton.Text = "Remove Charge(s)"
        Me.RemoveChargesButton.UseVisualStyleBackColor = True
        '
        'AddChargesButton
        '
        Me.AddChargesButton.Location = New System.Drawing.Point(6, 148)
        Me.AddChargesButton.Name = "AddChargesButton"
        Me.AddChargesButton.Size = New System.Drawing.Size(116, 23)
        Me.AddChargesButton.TabIndex = 8
        Me.AddChargesButton.Text = "Add Charges"
        Me.AddChargesButton.UseVisualStyleBackColor = True
        '
        'TabItem2
        '
        Me.TabItem2.AttachedControl = Me.TabControlPanel2
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "Charges"
        '
        'TabControlPanel1
        '
        Me.TabControlPanel1.Controls.Add(Me.GroupPanel1)
        Me.TabControlPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel1.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel1.Size = New System.Drawing.Size(329, 254)
        '
        '
        '
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.Style.GradientAngle = 90
        Me.TabControlPanel1.TabIndex = 1
        Me.TabControlPanel1.TabItem = Me.TabItem1
        '
        'TabItem1
        '
        Me.TabItem1.AttachedControl = Me.TabControlPanel1
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "Information"
        '
        'TabControlPanel4
        '
        Me.TabControlPanel4.Controls.Add(Me.GroupPanel4)
        Me.TabControlPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel4.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel4.Name = "TabControlPanel4"
        Me.TabControlPanel4.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel4.Size = New System.Drawing.Size(329, 254)
        '
        '
        '
        Me.TabControlPanel4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel4.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TabControlPanel4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel4.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.TabControlPanel4.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel4.Style.GradientAngle = 90
        Me.TabControlPanel4.TabIndex = 13
        Me.TabControlPanel4.TabItem = Me.TabItem4
        '
        'TabItem4
        '
        Me.TabItem4.AttachedControl = Me.TabControlPanel4
        Me.TabItem4.Name = "TabItem4"
        Me.TabItem4.Text = "Blasts"
        '
        'TabControlPanel3
        '
        Me.TabControlPanel3.Controls.Add(Me.gp_meshing)
        Me.TabControlPanel3.Controls.Add(Me.GroupPanel2)
        Me.TabControlPanel3.Controls.Add(Me.GroupPanel5)
        Me.TabControlPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel3.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel3.Name = "TabControlPanel3"
        Me.TabControlPanel3.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel3.Size = New System.Drawing.Size(329, 254)
        '
        '
        '
        Me.TabControlPanel3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TabControlPanel3.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TabControlPanel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel3.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.TabControlPanel3.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel3.Style.GradientAngle = 90
        Me.TabControlPanel3.TabIndex = 9
        Me.TabControlPanel3.TabItem = Me.TabItem3
        '
        'gp_meshing
        '
        Me.gp_meshing.BackColor = System.Drawing.Color.Transparent
        Me.gp_meshing.CanvasColor = System.Drawing.SystemColors.Control
        Me.gp_meshing.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.gp_meshing.Controls.Add(Me.ColorCombobox1)
        Me.gp_meshing.Controls.Add(Me.LabelX3)
        Me.gp_meshing.Controls.Add(Me.LabelX2)
        Me.gp_meshing.Controls.Add(Me.LabelX1)
        Me.gp_meshing.Controls.Add(Me.isoDistanceUnitNumericDisplayTextbox)
        Me.gp_meshing.Controls.Add(Me.resolutionUnitNumericDisplayTextbox)
        Me.gp_meshing.DisabledBackColor = System.Drawing.Color.Empty
        Me.gp_meshing.DrawTitleBox = False
        Me.gp_meshing.Location = New System.Drawing.Point(183, 2)
        Me.gp_meshing.Margin = New System.Windows.Forms.Padding(0)
        Me.gp_meshing.Name = "gp_meshing"
        Me.gp_meshing.Size = New System.Drawing.Size(186, 187)
        '
        '
        '
        Me.gp_meshing.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gp_meshing.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gp_meshing.Style.BackColorGradientAngle = 90
        Me.gp_meshing.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderBottomWidth = 1
        Me.gp_meshing.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.gp_meshing.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderLeftWidth = 1
        Me.gp_meshing.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderRightWidth = 1
        Me.gp_meshing.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderTopWidth = 1
        Me.gp_meshing.Style.CornerDiameter = 1
        Me.gp_meshing.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.gp_meshing.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.gp_meshing.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.gp_meshing.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.gp_meshing.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.gp_meshing.TabIndex = 8
        Me.gp_meshing.Text = "Meshing Parameters"
        '
        'ColorCombobox1
        '
        Me.ColorCombobox1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorCombobox1.AllowNoColor = False
        Me.ColorCombobox1.ColorIndicatorPadding = 4
        Me.ColorCombobox1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorCombobox1.FocusCuesEnabled = False
        Me.ColorCombobox1.Image = CType(resources.GetObject("ColorCombobox1.Image"), System.Drawing.Image)
        Me.ColorCombobox1.Location = New System.Drawing.Point(7, 119)
        Me.ColorCombobox1.Name = "ColorCombobox1"
        Me.ColorCombobox1.SelectedColor = System.Drawing.Color.Transparent
        Me.ColorCombobox1.ShowTransparencyOptions = False
        Me.ColorCombobox1.Size = New System.Drawing.Size(37, 23)
        Me.ColorCombobox1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ColorCombobox1.TabIndex = 5
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(7, 98)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(32, 15)
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX3.TabIndex = 4
        Me.LabelX3.Text = "Color:"
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 51)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(62, 15)
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Resolution:"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(3, 4)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(61, 15)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Iso Distance:"
        '
        'isoDistanceUnitNumericDisplayTextbox
        '
        Me.isoDistanceUnitNumericDisplayTextbox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.isoDistanceUnitNumericDisplayTextbox.DefaultUnit = "Meters"
        Me.isoDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.isoDistanceUnitNumericDisplayTextbox.IsEditable = True
        Me.isoDistanceUnitNumericDisplayTextbox.Location = New System.Drawing.Point(3, 25)
        DoubleMinMaxComparer8.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer8.MinimumValue = -1.7976931348623157E+308R
        Me.isoDistanceUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer8
        Me.isoDistanceUnitNumericDisplayTextbox.Name = "isoDistanceUnitNumericDisplayTextbox"
        Me.isoDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.isoDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.isoDistanceUnitNumericDisplayTextbox.Size = New System.Drawing.Size(148, 20)
        Me.isoDistanceUnitNumericDisplayTextbox.TabIndex = 1
        Me.isoDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.isoDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.isoDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.isoDistanceUnitNumericDisplayTextbox.Value = 1.5R
        '
        'resolutionUnitNumericDisplayTextbox
        '
        Me.resolutionUnitNumericDisplayTextbox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.resolutionUnitNumericDisplayTextbox.DefaultUnit = "Meters"
        Me.resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.resolutionUnitNumericDisplayTextbox.IsEditable = True
        Me.resolutionUnitNumericDisplayTextbox.Location = New System.Drawing.Point(3, 72)
        DoubleMinMaxComparer7.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer7.MinimumValue = 0.001R
        Me.resolutionUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer7
        Me.resolutionUnitNumericDisplayTextbox.Name = "resolutionUnitNumericDisplayTextbox"
        Me.resolutionUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Size = New System.Drawing.Size(148, 20)
        Me.resolutionUnitNumericDisplayTextbox.TabIndex = 3
        Me.resolutionUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.resolutionUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.resolutionUnitNumericDisplayTextbox.Units = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Value = 0.35R
        '
        'GroupPanel2
        '
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.Label11)
        Me.GroupPanel2.Controls.Add(Me.IntactVolumeAdjustmentFactorTextbox)
        Me.GroupPanel2.Controls.Add(Me.Label9)
        Me.GroupPanel2.Controls.Add(Me.VolumeToleranceTextbox)
        Me.GroupPanel2.Controls.Add(Me.Label7)
        Me.GroupPanel2.Controls.Add(Me.SearchVolumeTextbox)
        Me.GroupPanel2.Controls.Add(Me.Label8)
        Me.GroupPanel2.Controls.Add(Me.SwellFactorTextbox)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Location = New System.Drawing.Point(6, 0)
        Me.GroupPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(172, 188)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 1
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.TabIndex = 7
        Me.GroupPanel2.Text = "Stope Growing:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(193, 12)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Volume Adjustment Factor (Mck^3):"
        '
        'IntactVolumeAdjustmentFactorTextbox
        '
        Me.IntactVolumeAdjustmentFactorTextbox.Location = New System.Drawing.Point(7, 147)
        Me.IntactVolumeAdjustmentFactorTextbox.Name = "IntactVolumeAdjustmentFactorTextbox"
        Me.IntactVolumeAdjustmentFactorTextbox.Size = New System.Drawing.Size(160, 20)
        Me.IntactVolumeAdjustmentFactorTextbox.TabIndex = 7
        Me.IntactVolumeAdjustmentFactorTextbox.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Volume Tolerance:"
        '
        'VolumeToleranceTextbox
        '
        Me.VolumeToleranceTextbox.Location = New System.Drawing.Point(7, 104)
        Me.VolumeToleranceTextbox.Name = "VolumeToleranceTextbox"
        Me.VolumeToleranceTextbox.Size = New System.Drawing.Size(160, 20)
        Me.VolumeToleranceTextbox.TabIndex = 5
        Me.VolumeToleranceTextbox.Text = "0.2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Search Volume:"
        '
        'SearchVolumeTextbox
        '
        Me.SearchVolumeTextbox.Location = New System.Drawing.Point(7, 22)
        Me.SearchVolumeTextbox.Name = "SearchVolumeTextbox"
        Me.SearchVolumeTextbox.Size = New System.Drawing.Size(160, 20)
        Me.SearchVolumeTextbox.TabIndex = 1
        Me.SearchVolumeTextbox.Text = "2000000"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Swell Factor:"
        '
        'SwellFactorTextbox
        '
        Me.SwellFactorTextbox.Location = New System.Drawing.Point(7, 61)
        Me.SwellFactorTextbox.Name = "SwellFactorTextbox"
        Me.SwellFactorTextbox.Size = New System.Drawing.Size(160, 20)
        Me.SwellFactorTextbox.TabIndex = 3
        Me.SwellFactorTextbox.Text = "1.60"
        '
        'TabItem3
        '
        Me.TabItem3.AttachedControl = Me.TabControlPanel3
        Me.TabItem3.Name = "TabItem3"
        Me.TabItem3.Text = "Search"
        '
        'LogTextbox
        '
        Me.LogTextbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogTextbox.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogTextbox.Location = New System.Drawing.Point(401, 292)
        Me.LogTextbox.Multiline = True
        Me.LogTextbox.Name = "LogTextbox"
        Me.LogTextbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.LogTextbox.Size = New System.Drawing.Size(329, 186)
        Me.LogTextbox.TabIndex = 10
        Me.LogTextbox.WordWrap = False
        '
        'ScenariosTree
        '
        Me.ScenariosTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.ScenariosTree.AllowExternalDrop = False
        Me.ScenariosTree.AllowLockedRingSelection = False
        Me.ScenariosTree.AllowSelectionOfAllRings = False
        Me.ScenariosTree.AlternateRowColor = System.Drawing.Color.Snow
        Me.ScenariosTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScenariosTree.BackColor = System.Drawing.SystemColors.Window
        Me.ScenariosTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.ScenariosTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ScenariosTree.CellEdit = True
        Me.ScenariosTree.CollapseNonActiveScenariosAndStopes = False
        Me.ScenariosTree.DragDropEnabled = False
        Me.ScenariosTree.DragDropNodeCopyEnabled = False
        Me.ScenariosTree.GridColumnLineResizeEnabled = True
        Me.ScenariosTree.GridLinesColor = System.Drawing.Color.White
        Me.ScenariosTree.HotTracking = True
        Me.ScenariosTree.IsMetric = True
        Me.ScenariosTree.KeyboardSearchEnabled = False
        Me.ScenariosTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ScenariosTree.Location = New System.Drawing.Point(12, 12)
        Me.ScenariosTree.MultiNodeDragCountVisible = False
        Me.ScenariosTree.MultiNodeDragDropAllowed = False
        Me.ScenariosTree.Name = "ScenariosTree"
        Me.ScenariosTree.NodesConnector = Me.NodeConnector1
        Me.ScenariosTree.NodeStyle = Me.ElementStyle1
        Me.ScenariosTree.PathSeparator = ";"
        Me.ScenariosTree.ShowCheckBoxes = True
        Me.ScenariosTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.ScenariosTree.ShowHoleCount = False
        Me.ScenariosTree.ShowRingCheckBoxes = True
        Me.ScenariosTree.ShowRingSetCheckBoxes = True
        Me.ScenariosTree.Size = New System.Drawing.Size(383, 466)
        Me.ScenariosTree.Styles.Add(Me.ElementStyle1)
        Me.ScenariosTree.TabIndex = 0
        Me.ScenariosTree.Text = "ScenariosTree"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'AddTimeDeltaButton
        '
        Me.AddTimeDeltaButton.Location = New System.Drawing.Point(185, 31)
        Me.AddTimeDeltaButton.Name = "AddTimeDeltaButton"
        Me.AddTimeDeltaButton.Size = New System.Drawing.Size(98, 23)
        Me.AddTimeDeltaButton.TabIndex = 7
        Me.AddTimeDeltaButton.Text = "Add Time Delta"
        Me.AddTimeDeltaButton.UseVisualStyleBackColor = True
        '
        'slot_blast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 490)
        Me.Controls.Add(Me.LogTextbox)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ScenariosTree)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "slot_blast"
        Me.Text = "Slot Blast"
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupPanel5.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel2.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel3.PerformLayout()
        Me.TabControlPanel1.ResumeLayout(False)
        Me.TabControlPanel4.ResumeLayout(False)
        Me.TabControlPanel3.ResumeLayout(False)
        Me.gp_meshing.ResumeLayout(False)
        Me.gp_meshing.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
