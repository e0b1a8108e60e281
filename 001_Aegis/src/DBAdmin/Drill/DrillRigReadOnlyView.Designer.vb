Namespace DBAdmin.Drill
Partial Class DrillRigReadOnlyView
    Inherits ChildFormSuperClass

#Region ""

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DrillRigReadOnlyView))
        Dim RigPivotPointDistanceComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigLengthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigLeftWallOffsetComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigPivotPointHeightComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigHeightComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigWidthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim MaximumHoleLengthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RigRightWallOffsetComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim MastPivotPointDistanceComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim MastLengthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim MastWidthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim MastRockDrillLengthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim NeutralPivotOffsetDistanceComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim RodLengthComparer As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_rotation = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_dump = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save_to_db = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.IDTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.CommentsTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.RigManufacturerTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.RigNameTextbox = New CalteNor.Common.BindingComponents.NullStringTextbox(Me.components)
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.Label20 = New DevComponents.DotNetBar.LabelX()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.Label9 = New DevComponents.DotNetBar.LabelX()
        Me.Label16 = New DevComponents.DotNetBar.LabelX()
        Me.Label19 = New DevComponents.DotNetBar.LabelX()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.RigLengthTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.RigLeftWallOffsetTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.Label23 = New DevComponents.DotNetBar.LabelX()
        Me.RigPivotPointHeightTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.RigHeightTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.RigWidthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.MaximumHoleLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.RigRightWallOffsetTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.MastPivotOffsetTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.MastLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.MastWidthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label7 = New DevComponents.DotNetBar.LabelX()
        Me.MastRockDrillLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.UseFixedPivotsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.FixedPivotsGroupbox = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.FixedPivotGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.GridColumn1 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.GridColumn2 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.GridColumn3 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.RemoveFixedPivotButton = New DevComponents.DotNetBar.ButtonX()
        Me.NeutralPivotOffsetDistanceTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.AddFixedPivotButton = New DevComponents.DotNetBar.ButtonX()
        Me.Label27 = New DevComponents.DotNetBar.LabelX()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_dump_convention = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.DumpForwardLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.Label15 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.DumpBackwardLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.Label11 = New DevComponents.DotNetBar.LabelX()
        Me.Label13 = New DevComponents.DotNetBar.LabelX()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_rotation_convention = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label14 = New DevComponents.DotNetBar.LabelX()
        Me.ApplyRotationLimitsGroupbox = New CalteNor.Common.BindingComponents.CheckedGroupBox(Me.components)
        Me.TitleCheckBox = New System.Windows.Forms.CheckBox()
        Me.RotationRightAngleLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.Label25 = New DevComponents.DotNetBar.LabelX()
        Me.RotationLeftAngleLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
        Me.Label24 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
        Me.RodCarouselCapacityTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RemoveSelectedBitDiameterButton = New DevComponents.DotNetBar.ButtonX()
        Me.AddBitDiameterButton = New DevComponents.DotNetBar.ButtonX()
        Me.BitDiameterGridControl = New Stroma.Grid.GridControl()
        Me.RodLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label22 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label21 = New DevComponents.DotNetBar.LabelX()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx()
        Me.RingCoordinateSystemControl1 = New Aegis.Controls.RingCoordinateSystemControl()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FixedPivotsGroupbox.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.PanelEx6.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        Me.ApplyRotationLimitsGroupbox.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        Me.PanelEx8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage11.SuspendLayout()
        Me.PanelEx9.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Bar1
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AntiAlias = True
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_rotation, Me.btn_dump, Me.btn_save_to_db})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Bar1, CType(resources.GetObject("Bar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Bar1.TabStop = False
        'btn_rotation
        resources.ApplyResources(Me.btn_rotation, "btn_rotation")
        Me.btn_rotation.Image = My.Resources.Resources.rotation_convention_16x16
        Me.btn_rotation.Name = "btn_rotation"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_rotation, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_rotation.SuperTooltip"), resources.GetString("btn_rotation.SuperTooltip1"), resources.GetString("btn_rotation.SuperTooltip2"), My.Resources.Resources.AEGIS_RotateAngle_32x32, CType(resources.GetObject("btn_rotation.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_rotation.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        'btn_dump
        resources.ApplyResources(Me.btn_dump, "btn_dump")
        Me.btn_dump.Image = My.Resources.Resources.dump_convention2_16x16
        Me.btn_dump.Name = "btn_dump"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_dump, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_dump.SuperTooltip"), resources.GetString("btn_dump.SuperTooltip1"), resources.GetString("btn_dump.SuperTooltip2"), My.Resources.Resources.AEGIS_AzimuthAngle_32x32, CType(resources.GetObject("btn_dump.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_dump.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        'btn_save_to_db
        resources.ApplyResources(Me.btn_save_to_db, "btn_save_to_db")
        Me.btn_save_to_db.BeginGroup = True
        Me.btn_save_to_db.Image = My.Resources.Resources.drill_database_add_20x20
        Me.btn_save_to_db.Name = "btn_save_to_db"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_to_db, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_to_db.SuperTooltip"), resources.GetString("btn_save_to_db.SuperTooltip1"), resources.GetString("btn_save_to_db.SuperTooltip2"), My.Resources.Resources.drill_database_add_48x48, CType(resources.GetObject("btn_save_to_db.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_save_to_db.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        'PanelEx2
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.btn_ok)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx2, CType(resources.GetObject("PanelEx2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'btn_ok
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ok, CType(resources.GetObject("btn_ok.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PanelEx1
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.TabControl1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'GroupPanel1
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.IDTextBox)
        Me.GroupPanel1.Controls.Add(Me.Label12)
        Me.GroupPanel1.Controls.Add(Me.CommentsTextbox)
        Me.GroupPanel1.Controls.Add(Me.RigManufacturerTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label2)
        Me.GroupPanel1.Controls.Add(Me.RigNameTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label1)
        Me.GroupPanel1.Controls.Add(Me.Label20)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel1, CType(resources.GetObject("GroupPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'IDTextBox
        resources.ApplyResources(Me.IDTextBox, "IDTextBox")
        Me.IDTextBox.IntegerValue = 0
        Me.IDTextBox.KeyPressEventHandler = Nothing
        Me.IDTextBox.MaximumValue = 2147483647
        Me.IDTextBox.MinimumValue = -2147483648
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.PasteEventHandler = Nothing
        Me.IDTextBox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.IDTextBox, CType(resources.GetObject("IDTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.IDTextBox.TabStop = False
        Me.IDTextBox.ValidatingEventHandler = Nothing
        'Label12
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label12, CType(resources.GetObject("Label12.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'CommentsTextbox
        resources.ApplyResources(Me.CommentsTextbox, "CommentsTextbox")
        Me.CommentsTextbox.KeyPressEventHandler = Nothing
        Me.CommentsTextbox.Name = "CommentsTextbox"
        Me.CommentsTextbox.PasteEventHandler = Nothing
        Me.CommentsTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.CommentsTextbox, CType(resources.GetObject("CommentsTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.CommentsTextbox.ValidatingEventHandler = Nothing
        'RigManufacturerTextbox
        resources.ApplyResources(Me.RigManufacturerTextbox, "RigManufacturerTextbox")
        Me.RigManufacturerTextbox.KeyPressEventHandler = Nothing
        Me.RigManufacturerTextbox.Name = "RigManufacturerTextbox"
        Me.RigManufacturerTextbox.PasteEventHandler = Nothing
        Me.RigManufacturerTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.RigManufacturerTextbox, CType(resources.GetObject("RigManufacturerTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigManufacturerTextbox.ValidatingEventHandler = Nothing
        'Label2
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label2.Name = "Label2"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label2, CType(resources.GetObject("Label2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RigNameTextbox
        resources.ApplyResources(Me.RigNameTextbox, "RigNameTextbox")
        Me.RigNameTextbox.AllowNullStrings = True
        Me.RigNameTextbox.KeyPressEventHandler = Nothing
        Me.RigNameTextbox.Name = "RigNameTextbox"
        Me.RigNameTextbox.PasteEventHandler = Nothing
        Me.RigNameTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.RigNameTextbox, CType(resources.GetObject("RigNameTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigNameTextbox.ValidatingEventHandler = Nothing
        'Label1
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Name = "Label1"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label1, CType(resources.GetObject("Label1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label20
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label20.Name = "Label20"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label20, CType(resources.GetObject("Label20.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabControl1
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.SuperTooltip1.SetSuperTooltip(Me.TabControl1, CType(resources.GetObject("TabControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabPage6
        resources.ApplyResources(Me.TabPage6, "TabPage6")
        Me.TabPage6.Controls.Add(Me.PanelEx3)
        Me.TabPage6.Name = "TabPage6"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage6, CType(resources.GetObject("TabPage6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage6.UseVisualStyleBackColor = True
        'PanelEx3
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.RigPivotPointDistanceUnitNumericDisplayTextbox)
        Me.PanelEx3.Controls.Add(Me.PictureBox1)
        Me.PanelEx3.Controls.Add(Me.Label17)
        Me.PanelEx3.Controls.Add(Me.Label9)
        Me.PanelEx3.Controls.Add(Me.Label16)
        Me.PanelEx3.Controls.Add(Me.Label19)
        Me.PanelEx3.Controls.Add(Me.Label4)
        Me.PanelEx3.Controls.Add(Me.RigLengthTextBox)
        Me.PanelEx3.Controls.Add(Me.RigLeftWallOffsetTextbox)
        Me.PanelEx3.Controls.Add(Me.Label3)
        Me.PanelEx3.Controls.Add(Me.Label23)
        Me.PanelEx3.Controls.Add(Me.RigPivotPointHeightTextbox)
        Me.PanelEx3.Controls.Add(Me.RigHeightTextbox)
        Me.PanelEx3.Controls.Add(Me.PictureBox2)
        Me.PanelEx3.Controls.Add(Me.RigWidthTextbox)
        Me.PanelEx3.Controls.Add(Me.MaximumHoleLengthTextbox)
        Me.PanelEx3.Controls.Add(Me.RigRightWallOffsetTextbox)
        Me.PanelEx3.Controls.Add(Me.Label10)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx3, CType(resources.GetObject("PanelEx3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RigPivotPointDistanceUnitNumericDisplayTextbox
        resources.ApplyResources(Me.RigPivotPointDistanceUnitNumericDisplayTextbox, "RigPivotPointDistanceUnitNumericDisplayTextbox")
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.DefaultUnit = Nothing
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.IsEditable = False
        RigPivotPointDistanceComparer.MaximumValue = 1.7976931348623157E+308R
        RigPivotPointDistanceComparer.MinimumValue = 0R
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.MinMaxCompare = RigPivotPointDistanceComparer
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Name = "RigPivotPointDistanceUnitNumericDisplayTextbox"
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigPivotPointDistanceUnitNumericDisplayTextbox, CType(resources.GetObject("RigPivotPointDistanceUnitNumericDisplayTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.TabStop = False
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Value = 0
        'PictureBox1
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Image = My.Resources.Resources.drill_profile_dimensions
        Me.PictureBox1.Name = "PictureBox1"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox1, CType(resources.GetObject("PictureBox1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox1.TabStop = False
        'Label17
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label17.Name = "Label17"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label17, CType(resources.GetObject("Label17.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label9
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label9.Name = "Label9"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label9, CType(resources.GetObject("Label9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label16
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label16.Name = "Label16"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label16, CType(resources.GetObject("Label16.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label19
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label19.Name = "Label19"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label19, CType(resources.GetObject("Label19.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label4
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Name = "Label4"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label4, CType(resources.GetObject("Label4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RigLengthTextBox
        resources.ApplyResources(Me.RigLengthTextBox, "RigLengthTextBox")
        Me.RigLengthTextBox.BackColor = System.Drawing.Color.Transparent
        Me.RigLengthTextBox.DefaultUnit = Nothing
        Me.RigLengthTextBox.DisplayBaseUnits = True
        Me.RigLengthTextBox.IsEditable = False
        RigLengthComparer.MaximumValue = 1.7976931348623157E+308R
        RigLengthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigLengthTextBox.MinMaxCompare = RigLengthComparer
        Me.RigLengthTextBox.Name = "RigLengthTextBox"
        Me.RigLengthTextBox.NumericTextBoxWidth = 55
        Me.RigLengthTextBox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigLengthTextBox, CType(resources.GetObject("RigLengthTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigLengthTextBox.TabStop = False
        Me.RigLengthTextBox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigLengthTextBox.TextboxEnabled = True
        Me.RigLengthTextBox.Units = Nothing
        Me.RigLengthTextBox.Value = 0
        'RigLeftWallOffsetTextbox
        resources.ApplyResources(Me.RigLeftWallOffsetTextbox, "RigLeftWallOffsetTextbox")
        Me.RigLeftWallOffsetTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigLeftWallOffsetTextbox.DefaultUnit = Nothing
        Me.RigLeftWallOffsetTextbox.DisplayBaseUnits = True
        Me.RigLeftWallOffsetTextbox.IsEditable = False
        RigLeftWallOffsetComparer.MaximumValue = 1.7976931348623157E+308R
        RigLeftWallOffsetComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigLeftWallOffsetTextbox.MinMaxCompare = RigLeftWallOffsetComparer
        Me.RigLeftWallOffsetTextbox.Name = "RigLeftWallOffsetTextbox"
        Me.RigLeftWallOffsetTextbox.NumericTextBoxWidth = 55
        Me.RigLeftWallOffsetTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigLeftWallOffsetTextbox, CType(resources.GetObject("RigLeftWallOffsetTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigLeftWallOffsetTextbox.TabStop = False
        Me.RigLeftWallOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigLeftWallOffsetTextbox.TextboxEnabled = True
        Me.RigLeftWallOffsetTextbox.Units = Nothing
        Me.RigLeftWallOffsetTextbox.Value = 0
        'Label3
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label3, CType(resources.GetObject("Label3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label23
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label23.Name = "Label23"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label23, CType(resources.GetObject("Label23.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RigPivotPointHeightTextbox
        resources.ApplyResources(Me.RigPivotPointHeightTextbox, "RigPivotPointHeightTextbox")
        Me.RigPivotPointHeightTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigPivotPointHeightTextbox.DefaultUnit = Nothing
        Me.RigPivotPointHeightTextbox.DisplayBaseUnits = True
        Me.RigPivotPointHeightTextbox.IsEditable = False
        RigPivotPointHeightComparer.MaximumValue = 1.7976931348623157E+308R
        RigPivotPointHeightComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigPivotPointHeightTextbox.MinMaxCompare = RigPivotPointHeightComparer
        Me.RigPivotPointHeightTextbox.Name = "RigPivotPointHeightTextbox"
        Me.RigPivotPointHeightTextbox.NumericTextBoxWidth = 55
        Me.RigPivotPointHeightTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigPivotPointHeightTextbox, CType(resources.GetObject("RigPivotPointHeightTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigPivotPointHeightTextbox.TabStop = False
        Me.RigPivotPointHeightTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigPivotPointHeightTextbox.TextboxEnabled = True
        Me.RigPivotPointHeightTextbox.Units = Nothing
        Me.RigPivotPointHeightTextbox.Value = 0
        'RigHeightTextbox
        resources.ApplyResources(Me.RigHeightTextbox, "RigHeightTextbox")
        Me.RigHeightTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigHeightTextbox.DefaultUnit = Nothing
        Me.RigHeightTextbox.DisplayBaseUnits = True
        Me.RigHeightTextbox.IsEditable = False
        RigHeightComparer.MaximumValue = 1.7976931348623157E+308R
        RigHeightComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigHeightTextbox.MinMaxCompare = RigHeightComparer
        Me.RigHeightTextbox.Name = "RigHeightTextbox"
        Me.RigHeightTextbox.NumericTextBoxWidth = 55
        Me.RigHeightTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigHeightTextbox, CType(resources.GetObject("RigHeightTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigHeightTextbox.TabStop = False
        Me.RigHeightTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigHeightTextbox.TextboxEnabled = True
        Me.RigHeightTextbox.Units = Nothing
        Me.RigHeightTextbox.Value = 0
        'PictureBox2
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources.drill_left_right_wall_offsets_v2
        Me.PictureBox2.Name = "PictureBox2"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox2, CType(resources.GetObject("PictureBox2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox2.TabStop = False
        'RigWidthTextbox
        resources.ApplyResources(Me.RigWidthTextbox, "RigWidthTextbox")
        Me.RigWidthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigWidthTextbox.DefaultUnit = Nothing
        Me.RigWidthTextbox.DisplayBaseUnits = True
        Me.RigWidthTextbox.IsEditable = False
        RigWidthComparer.MaximumValue = 1.7976931348623157E+308R
        RigWidthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigWidthTextbox.MinMaxCompare = RigWidthComparer
        Me.RigWidthTextbox.Name = "RigWidthTextbox"
        Me.RigWidthTextbox.NumericTextBoxWidth = 55
        Me.RigWidthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigWidthTextbox, CType(resources.GetObject("RigWidthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigWidthTextbox.TabStop = False
        Me.RigWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigWidthTextbox.TextboxEnabled = True
        Me.RigWidthTextbox.Units = Nothing
        Me.RigWidthTextbox.Value = 0
        'MaximumHoleLengthTextbox
        resources.ApplyResources(Me.MaximumHoleLengthTextbox, "MaximumHoleLengthTextbox")
        Me.MaximumHoleLengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.MaximumHoleLengthTextbox.DefaultUnit = Nothing
        Me.MaximumHoleLengthTextbox.DisplayBaseUnits = True
        Me.MaximumHoleLengthTextbox.IsEditable = False
        MaximumHoleLengthComparer.MaximumValue = 1.7976931348623157E+308R
        MaximumHoleLengthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.MaximumHoleLengthTextbox.MinMaxCompare = MaximumHoleLengthComparer
        Me.MaximumHoleLengthTextbox.Name = "MaximumHoleLengthTextbox"
        Me.MaximumHoleLengthTextbox.NumericTextBoxWidth = 55
        Me.MaximumHoleLengthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.MaximumHoleLengthTextbox, CType(resources.GetObject("MaximumHoleLengthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MaximumHoleLengthTextbox.TabStop = False
        Me.MaximumHoleLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.MaximumHoleLengthTextbox.TextboxEnabled = True
        Me.MaximumHoleLengthTextbox.Units = Nothing
        Me.MaximumHoleLengthTextbox.Value = 0
        'RigRightWallOffsetTextbox
        resources.ApplyResources(Me.RigRightWallOffsetTextbox, "RigRightWallOffsetTextbox")
        Me.RigRightWallOffsetTextbox.BackColor = System.Drawing.Color.Transparent
        Me.RigRightWallOffsetTextbox.DefaultUnit = Nothing
        Me.RigRightWallOffsetTextbox.DisplayBaseUnits = True
        Me.RigRightWallOffsetTextbox.IsEditable = False
        RigRightWallOffsetComparer.MaximumValue = 1.7976931348623157E+308R
        RigRightWallOffsetComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RigRightWallOffsetTextbox.MinMaxCompare = RigRightWallOffsetComparer
        Me.RigRightWallOffsetTextbox.Name = "RigRightWallOffsetTextbox"
        Me.RigRightWallOffsetTextbox.NumericTextBoxWidth = 55
        Me.RigRightWallOffsetTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RigRightWallOffsetTextbox, CType(resources.GetObject("RigRightWallOffsetTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RigRightWallOffsetTextbox.TabStop = False
        Me.RigRightWallOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RigRightWallOffsetTextbox.TextboxEnabled = True
        Me.RigRightWallOffsetTextbox.Units = Nothing
        Me.RigRightWallOffsetTextbox.Value = 0
        'Label10
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label10.Name = "Label10"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label10, CType(resources.GetObject("Label10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabPage7
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Controls.Add(Me.PanelEx4)
        Me.TabPage7.Name = "TabPage7"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage7, CType(resources.GetObject("TabPage7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage7.UseVisualStyleBackColor = True
        'PanelEx4
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.MastPivotOffsetTextbox)
        Me.PanelEx4.Controls.Add(Me.Label5)
        Me.PanelEx4.Controls.Add(Me.MastLengthTextbox)
        Me.PanelEx4.Controls.Add(Me.MastWidthTextbox)
        Me.PanelEx4.Controls.Add(Me.Label7)
        Me.PanelEx4.Controls.Add(Me.MastRockDrillLengthTextbox)
        Me.PanelEx4.Controls.Add(Me.Label6)
        Me.PanelEx4.Controls.Add(Me.PictureBox8)
        Me.PanelEx4.Controls.Add(Me.Label8)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx4, CType(resources.GetObject("PanelEx4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'MastPivotOffsetTextbox
        resources.ApplyResources(Me.MastPivotOffsetTextbox, "MastPivotOffsetTextbox")
        Me.MastPivotOffsetTextbox.DefaultUnit = Nothing
        Me.MastPivotOffsetTextbox.DisplayBaseUnits = True
        Me.MastPivotOffsetTextbox.IsEditable = False
        MastPivotPointDistanceComparer.MaximumValue = 1.7976931348623157E+308R
        MastPivotPointDistanceComparer.MinimumValue = -1.7976931348623157E+308R
        Me.MastPivotOffsetTextbox.MinMaxCompare = MastPivotPointDistanceComparer
        Me.MastPivotOffsetTextbox.Name = "MastPivotOffsetTextbox"
        Me.MastPivotOffsetTextbox.NumericTextBoxWidth = 55
        Me.MastPivotOffsetTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.MastPivotOffsetTextbox, CType(resources.GetObject("MastPivotOffsetTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MastPivotOffsetTextbox.TabStop = False
        Me.MastPivotOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.MastPivotOffsetTextbox.TextboxEnabled = True
        Me.MastPivotOffsetTextbox.Units = Nothing
        Me.MastPivotOffsetTextbox.Value = 0
        'Label5
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label5, CType(resources.GetObject("Label5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'MastLengthTextbox
        resources.ApplyResources(Me.MastLengthTextbox, "MastLengthTextbox")
        Me.MastLengthTextbox.DefaultUnit = Nothing
        Me.MastLengthTextbox.DisplayBaseUnits = True
        Me.MastLengthTextbox.IsEditable = False
        MastLengthComparer.MaximumValue = 1.7976931348623157E+308R
        MastLengthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.MastLengthTextbox.MinMaxCompare = MastLengthComparer
        Me.MastLengthTextbox.Name = "MastLengthTextbox"
        Me.MastLengthTextbox.NumericTextBoxWidth = 55
        Me.MastLengthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.MastLengthTextbox, CType(resources.GetObject("MastLengthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MastLengthTextbox.TabStop = False
        Me.MastLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.MastLengthTextbox.TextboxEnabled = True
        Me.MastLengthTextbox.Units = Nothing
        Me.MastLengthTextbox.Value = 0
        'MastWidthTextbox
        resources.ApplyResources(Me.MastWidthTextbox, "MastWidthTextbox")
        Me.MastWidthTextbox.DefaultUnit = Nothing
        Me.MastWidthTextbox.DisplayBaseUnits = True
        Me.MastWidthTextbox.IsEditable = False
        MastWidthComparer.MaximumValue = 1.7976931348623157E+308R
        MastWidthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.MastWidthTextbox.MinMaxCompare = MastWidthComparer
        Me.MastWidthTextbox.Name = "MastWidthTextbox"
        Me.MastWidthTextbox.NumericTextBoxWidth = 55
        Me.MastWidthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.MastWidthTextbox, CType(resources.GetObject("MastWidthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MastWidthTextbox.TabStop = False
        Me.MastWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.MastWidthTextbox.TextboxEnabled = True
        Me.MastWidthTextbox.Units = Nothing
        Me.MastWidthTextbox.Value = 0
        'Label7
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label7.Name = "Label7"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label7, CType(resources.GetObject("Label7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'MastRockDrillLengthTextbox
        resources.ApplyResources(Me.MastRockDrillLengthTextbox, "MastRockDrillLengthTextbox")
        Me.MastRockDrillLengthTextbox.DefaultUnit = Nothing
        Me.MastRockDrillLengthTextbox.DisplayBaseUnits = True
        Me.MastRockDrillLengthTextbox.IsEditable = False
        MastRockDrillLengthComparer.MaximumValue = 1.7976931348623157E+308R
        MastRockDrillLengthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.MastRockDrillLengthTextbox.MinMaxCompare = MastRockDrillLengthComparer
        Me.MastRockDrillLengthTextbox.Name = "MastRockDrillLengthTextbox"
        Me.MastRockDrillLengthTextbox.NumericTextBoxWidth = 55
        Me.MastRockDrillLengthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.MastRockDrillLengthTextbox, CType(resources.GetObject("MastRockDrillLengthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MastRockDrillLengthTextbox.TabStop = False
        Me.MastRockDrillLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.MastRockDrillLengthTextbox.TextboxEnabled = True
        Me.MastRockDrillLengthTextbox.Units = Nothing
        Me.MastRockDrillLengthTextbox.Value = 0
        'Label6
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Name = "Label6"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label6, CType(resources.GetObject("Label6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox8
        resources.ApplyResources(Me.PictureBox8, "PictureBox8")
        Me.PictureBox8.BackColor = System.Drawing.Color.White
        Me.PictureBox8.Image = My.Resources.Resources.drill_mast_dimensions_v2
        Me.PictureBox8.Name = "PictureBox8"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox8, CType(resources.GetObject("PictureBox8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox8.TabStop = False
        'Label8
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label8, CType(resources.GetObject("Label8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabPage1
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.PanelEx5)
        Me.TabPage1.Name = "TabPage1"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage1, CType(resources.GetObject("TabPage1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage1.UseVisualStyleBackColor = True
        'PanelEx5
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.PictureBox10)
        Me.PanelEx5.Controls.Add(Me.UseFixedPivotsCheckBox)
        Me.PanelEx5.Controls.Add(Me.FixedPivotsGroupbox)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx5, CType(resources.GetObject("PanelEx5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox10
        resources.ApplyResources(Me.PictureBox10, "PictureBox10")
        Me.PictureBox10.BackColor = System.Drawing.Color.White
        Me.PictureBox10.Image = My.Resources.Resources.fixed_pivots_400x300
        Me.PictureBox10.Name = "PictureBox10"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox10, CType(resources.GetObject("PictureBox10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox10.TabStop = False
        'UseFixedPivotsCheckBox
        resources.ApplyResources(Me.UseFixedPivotsCheckBox, "UseFixedPivotsCheckBox")
        Me.UseFixedPivotsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UseFixedPivotsCheckBox.Name = "UseFixedPivotsCheckBox"
        Me.UseFixedPivotsCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.UseFixedPivotsCheckBox, CType(resources.GetObject("UseFixedPivotsCheckBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'FixedPivotsGroupbox
        resources.ApplyResources(Me.FixedPivotsGroupbox, "FixedPivotsGroupbox")
        Me.FixedPivotsGroupbox.CanvasColor = System.Drawing.SystemColors.Control
        Me.FixedPivotsGroupbox.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.FixedPivotsGroupbox.Controls.Add(Me.FixedPivotGrid)
        Me.FixedPivotsGroupbox.Controls.Add(Me.RemoveFixedPivotButton)
        Me.FixedPivotsGroupbox.Controls.Add(Me.NeutralPivotOffsetDistanceTextbox)
        Me.FixedPivotsGroupbox.Controls.Add(Me.AddFixedPivotButton)
        Me.FixedPivotsGroupbox.Controls.Add(Me.Label27)
        Me.FixedPivotsGroupbox.DisabledBackColor = System.Drawing.Color.Empty
        Me.FixedPivotsGroupbox.DrawTitleBox = False
        Me.FixedPivotsGroupbox.Name = "FixedPivotsGroupbox"
        Me.FixedPivotsGroupbox.Style.BackColor = System.Drawing.Color.Transparent
        Me.FixedPivotsGroupbox.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.FixedPivotsGroupbox.Style.BackColorGradientAngle = 90
        Me.FixedPivotsGroupbox.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FixedPivotsGroupbox.Style.BorderBottomWidth = 1
        Me.FixedPivotsGroupbox.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.FixedPivotsGroupbox.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FixedPivotsGroupbox.Style.BorderLeftWidth = 1
        Me.FixedPivotsGroupbox.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FixedPivotsGroupbox.Style.BorderRightWidth = 1
        Me.FixedPivotsGroupbox.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FixedPivotsGroupbox.Style.BorderTopWidth = 1
        Me.FixedPivotsGroupbox.Style.CornerDiameter = 4
        Me.FixedPivotsGroupbox.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FixedPivotsGroupbox.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.FixedPivotsGroupbox.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.FixedPivotsGroupbox.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FixedPivotsGroupbox.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.FixedPivotsGroupbox, CType(resources.GetObject("FixedPivotsGroupbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'FixedPivotGrid
        resources.ApplyResources(Me.FixedPivotGrid, "FixedPivotGrid")
        Me.FixedPivotGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.FixedPivotGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.FixedPivotGrid.Name = "FixedPivotGrid"
        Me.FixedPivotGrid.PrimaryGrid.AllowRowDelete = True
        Me.FixedPivotGrid.PrimaryGrid.AllowRowInsert = True
        Me.FixedPivotGrid.PrimaryGrid.Caption.Text = resources.GetString("FixedPivotGrid.PrimaryGrid.Caption.Text")
        Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn1)
        Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn2)
        Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn3)
        Me.FixedPivotGrid.PrimaryGrid.Footer.Text = resources.GetString("FixedPivotGrid.PrimaryGrid.Footer.Text")
        Me.FixedPivotGrid.PrimaryGrid.GroupByRow.Text = resources.GetString("FixedPivotGrid.PrimaryGrid.GroupByRow.Text")
        Me.FixedPivotGrid.PrimaryGrid.Header.Text = resources.GetString("FixedPivotGrid.PrimaryGrid.Header.Text")
        Me.FixedPivotGrid.PrimaryGrid.NoRowsText = resources.GetString("FixedPivotGrid.PrimaryGrid.NoRowsText")
        Me.FixedPivotGrid.PrimaryGrid.NullString = resources.GetString("FixedPivotGrid.PrimaryGrid.NullString")
        Me.FixedPivotGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.RowWithCellHighlight
        Me.FixedPivotGrid.PrimaryGrid.Title.Text = resources.GetString("FixedPivotGrid.PrimaryGrid.Title.Text")
        Me.FixedPivotGrid.PrimaryGrid.UseAlternateColumnStyle = True
        Me.FixedPivotGrid.PrimaryGrid.UseAlternateRowStyle = True
        Me.SuperTooltip1.SetSuperTooltip(Me.FixedPivotGrid, CType(resources.GetObject("FixedPivotGrid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'GridColumn1
        Me.GridColumn1.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.GridColumn1.DefaultNewRowCellValue = My.Resources.DrillResources.Not_Defined
        Me.GridColumn1.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
        resources.ApplyResources(Me.GridColumn1, "GridColumn1")
        Me.GridColumn1.MinimumWidth = 25
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.NullString = My.Resources.DrillResources.Not_Defined
        Me.GridColumn1.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.AscDescNone
        'GridColumn2
        Me.GridColumn2.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.GridColumn2.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
        resources.ApplyResources(Me.GridColumn2, "GridColumn2")
        Me.GridColumn2.MinimumWidth = 25
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.NullString = My.Resources.DrillResources.Not_Defined
        Me.GridColumn2.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.AscDescNone
        'GridColumn3
        Me.GridColumn3.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        Me.GridColumn3.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridComboBoxExEditControl)
        resources.ApplyResources(Me.GridColumn3, "GridColumn3")
        Me.GridColumn3.MinimumWidth = 25
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.ResizeMode = DevComponents.DotNetBar.SuperGrid.ColumnResizeMode.MoveFollowingElements
        'RemoveFixedPivotButton
        resources.ApplyResources(Me.RemoveFixedPivotButton, "RemoveFixedPivotButton")
        Me.RemoveFixedPivotButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RemoveFixedPivotButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.RemoveFixedPivotButton.Image = My.Resources.Resources.remove_24x24
        Me.RemoveFixedPivotButton.Name = "RemoveFixedPivotButton"
        Me.RemoveFixedPivotButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveFixedPivotButton, CType(resources.GetObject("RemoveFixedPivotButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'NeutralPivotOffsetDistanceTextbox
        resources.ApplyResources(Me.NeutralPivotOffsetDistanceTextbox, "NeutralPivotOffsetDistanceTextbox")
        Me.NeutralPivotOffsetDistanceTextbox.DefaultUnit = Nothing
        Me.NeutralPivotOffsetDistanceTextbox.DisplayBaseUnits = True
        Me.NeutralPivotOffsetDistanceTextbox.IsEditable = False
        NeutralPivotOffsetDistanceComparer.MaximumValue = 1.7976931348623157E+308R
        NeutralPivotOffsetDistanceComparer.MinimumValue = -1.7976931348623157E+308R
        Me.NeutralPivotOffsetDistanceTextbox.MinMaxCompare = NeutralPivotOffsetDistanceComparer
        Me.NeutralPivotOffsetDistanceTextbox.Name = "NeutralPivotOffsetDistanceTextbox"
        Me.NeutralPivotOffsetDistanceTextbox.NumericTextBoxWidth = 55
        Me.NeutralPivotOffsetDistanceTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NeutralPivotOffsetDistanceTextbox, CType(resources.GetObject("NeutralPivotOffsetDistanceTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.NeutralPivotOffsetDistanceTextbox.TabStop = False
        Me.NeutralPivotOffsetDistanceTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.NeutralPivotOffsetDistanceTextbox.TextboxEnabled = True
        Me.NeutralPivotOffsetDistanceTextbox.Units = Nothing
        Me.NeutralPivotOffsetDistanceTextbox.Value = 0
        'AddFixedPivotButton
        resources.ApplyResources(Me.AddFixedPivotButton, "AddFixedPivotButton")
        Me.AddFixedPivotButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddFixedPivotButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.AddFixedPivotButton.Image = My.Resources.Resources.add_24x24
        Me.AddFixedPivotButton.Name = "AddFixedPivotButton"
        Me.AddFixedPivotButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.AddFixedPivotButton, CType(resources.GetObject("AddFixedPivotButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label27
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label27.Name = "Label27"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label27, CType(resources.GetObject("Label27.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Label27.WordWrap = True
        'TabPage8
        resources.ApplyResources(Me.TabPage8, "TabPage8")
        Me.TabPage8.Controls.Add(Me.PanelEx6)
        Me.TabPage8.Name = "TabPage8"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage8, CType(resources.GetObject("TabPage8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage8.UseVisualStyleBackColor = True
        'PanelEx6
        resources.ApplyResources(Me.PanelEx6, "PanelEx6")
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.textbox_dump_convention)
        Me.PanelEx6.Controls.Add(Me.DumpForwardLimitTextbox)
        Me.PanelEx6.Controls.Add(Me.Label15)
        Me.PanelEx6.Controls.Add(Me.PictureBox3)
        Me.PanelEx6.Controls.Add(Me.DumpBackwardLimitTextbox)
        Me.PanelEx6.Controls.Add(Me.Label11)
        Me.PanelEx6.Controls.Add(Me.Label13)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx6.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx6.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx6, CType(resources.GetObject("PanelEx6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'textbox_dump_convention
        resources.ApplyResources(Me.textbox_dump_convention, "textbox_dump_convention")
        Me.textbox_dump_convention.Border.Class = "TextBoxBorder"
        Me.textbox_dump_convention.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_dump_convention.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_dump_convention.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_dump_convention.ButtonCustom.Image = CType(resources.GetObject("textbox_dump_convention.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_dump_convention.ButtonCustom.Text = resources.GetString("textbox_dump_convention.ButtonCustom.Text")
        Me.textbox_dump_convention.ButtonCustom.Tooltip = resources.GetString("textbox_dump_convention.ButtonCustom.Tooltip")
        Me.textbox_dump_convention.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_dump_convention.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_dump_convention.ButtonCustom2.Image = CType(resources.GetObject("textbox_dump_convention.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_dump_convention.ButtonCustom2.Text = resources.GetString("textbox_dump_convention.ButtonCustom2.Text")
        Me.textbox_dump_convention.ButtonCustom2.Tooltip = resources.GetString("textbox_dump_convention.ButtonCustom2.Tooltip")
        Me.textbox_dump_convention.Name = "textbox_dump_convention"
        Me.textbox_dump_convention.PreventEnterBeep = True
        Me.textbox_dump_convention.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_dump_convention, CType(resources.GetObject("textbox_dump_convention.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'DumpForwardLimitTextbox
        resources.ApplyResources(Me.DumpForwardLimitTextbox, "DumpForwardLimitTextbox")
        Me.DumpForwardLimitTextbox.AngleTextBoxWidth = 55
        Me.DumpForwardLimitTextbox.AngularConvention = Nothing
        Me.DumpForwardLimitTextbox.BackColor = System.Drawing.Color.Transparent
        Me.DumpForwardLimitTextbox.IgnoreAngularConverter = False
        Me.DumpForwardLimitTextbox.IsDumpConvention = False
        Me.DumpForwardLimitTextbox.IsEditable = False
        Me.DumpForwardLimitTextbox.Name = "DumpForwardLimitTextbox"
        Me.DumpForwardLimitTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.DumpForwardLimitTextbox, CType(resources.GetObject("DumpForwardLimitTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.DumpForwardLimitTextbox.TabStop = False
        Me.DumpForwardLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DumpForwardLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.DumpForwardLimitTextbox.Value = 0
        'Label15
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label15, CType(resources.GetObject("Label15.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox3
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.BackColor = System.Drawing.Color.White
        Me.PictureBox3.Image = My.Resources.Resources.dump_convention
        Me.PictureBox3.Name = "PictureBox3"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox3, CType(resources.GetObject("PictureBox3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox3.TabStop = False
        'DumpBackwardLimitTextbox
        resources.ApplyResources(Me.DumpBackwardLimitTextbox, "DumpBackwardLimitTextbox")
        Me.DumpBackwardLimitTextbox.AngleTextBoxWidth = 55
        Me.DumpBackwardLimitTextbox.AngularConvention = Nothing
        Me.DumpBackwardLimitTextbox.BackColor = System.Drawing.Color.Transparent
        Me.DumpBackwardLimitTextbox.IgnoreAngularConverter = False
        Me.DumpBackwardLimitTextbox.IsDumpConvention = False
        Me.DumpBackwardLimitTextbox.IsEditable = False
        Me.DumpBackwardLimitTextbox.Name = "DumpBackwardLimitTextbox"
        Me.DumpBackwardLimitTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.DumpBackwardLimitTextbox, CType(resources.GetObject("DumpBackwardLimitTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.DumpBackwardLimitTextbox.TabStop = False
        Me.DumpBackwardLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DumpBackwardLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.DumpBackwardLimitTextbox.Value = 0
        'Label11
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label11.Name = "Label11"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label11, CType(resources.GetObject("Label11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label13
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label13.Name = "Label13"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label13, CType(resources.GetObject("Label13.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabPage9
        resources.ApplyResources(Me.TabPage9, "TabPage9")
        Me.TabPage9.Controls.Add(Me.PanelEx7)
        Me.TabPage9.Name = "TabPage9"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage9, CType(resources.GetObject("TabPage9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage9.UseVisualStyleBackColor = True
        'PanelEx7
        resources.ApplyResources(Me.PanelEx7, "PanelEx7")
        Me.PanelEx7.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.Controls.Add(Me.textbox_rotation_convention)
        Me.PanelEx7.Controls.Add(Me.Label14)
        Me.PanelEx7.Controls.Add(Me.ApplyRotationLimitsGroupbox)
        Me.PanelEx7.Controls.Add(Me.PictureBox4)
        Me.PanelEx7.Controls.Add(Me.PictureBox5)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx7.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx7.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx7.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx7, CType(resources.GetObject("PanelEx7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'textbox_rotation_convention
        resources.ApplyResources(Me.textbox_rotation_convention, "textbox_rotation_convention")
        Me.textbox_rotation_convention.Border.Class = "TextBoxBorder"
        Me.textbox_rotation_convention.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_rotation_convention.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_rotation_convention.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_rotation_convention.ButtonCustom.Image = CType(resources.GetObject("textbox_rotation_convention.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_rotation_convention.ButtonCustom.Text = resources.GetString("textbox_rotation_convention.ButtonCustom.Text")
        Me.textbox_rotation_convention.ButtonCustom.Tooltip = resources.GetString("textbox_rotation_convention.ButtonCustom.Tooltip")
        Me.textbox_rotation_convention.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_rotation_convention.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_rotation_convention.ButtonCustom2.Image = CType(resources.GetObject("textbox_rotation_convention.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_rotation_convention.ButtonCustom2.Text = resources.GetString("textbox_rotation_convention.ButtonCustom2.Text")
        Me.textbox_rotation_convention.ButtonCustom2.Tooltip = resources.GetString("textbox_rotation_convention.ButtonCustom2.Tooltip")
        Me.textbox_rotation_convention.Name = "textbox_rotation_convention"
        Me.textbox_rotation_convention.PreventEnterBeep = True
        Me.textbox_rotation_convention.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_rotation_convention, CType(resources.GetObject("textbox_rotation_convention.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'Label14
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label14.Name = "Label14"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label14, CType(resources.GetObject("Label14.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'ApplyRotationLimitsGroupbox
        resources.ApplyResources(Me.ApplyRotationLimitsGroupbox, "ApplyRotationLimitsGroupbox")
        Me.ApplyRotationLimitsGroupbox.CheckBox = Me.TitleCheckBox
        Me.ApplyRotationLimitsGroupbox.Checked = True
        Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.TitleCheckBox)
        Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.RotationRightAngleLimitTextbox)
        Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.Label25)
        Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.RotationLeftAngleLimitTextbox)
        Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.Label24)
        Me.ApplyRotationLimitsGroupbox.Name = "ApplyRotationLimitsGroupbox"
        Me.SuperTooltip1.SetSuperTooltip(Me.ApplyRotationLimitsGroupbox, CType(resources.GetObject("ApplyRotationLimitsGroupbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ApplyRotationLimitsGroupbox.TabStop = False
        'TitleCheckBox
        resources.ApplyResources(Me.TitleCheckBox, "TitleCheckBox")
        Me.TitleCheckBox.Checked = True
        Me.TitleCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TitleCheckBox.Name = "TitleCheckBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.TitleCheckBox, CType(resources.GetObject("TitleCheckBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TitleCheckBox.UseVisualStyleBackColor = True
        'RotationRightAngleLimitTextbox
        resources.ApplyResources(Me.RotationRightAngleLimitTextbox, "RotationRightAngleLimitTextbox")
        Me.RotationRightAngleLimitTextbox.AngleTextBoxWidth = 55
        Me.RotationRightAngleLimitTextbox.AngularConvention = Nothing
        Me.RotationRightAngleLimitTextbox.IgnoreAngularConverter = False
        Me.RotationRightAngleLimitTextbox.IsDumpConvention = False
        Me.RotationRightAngleLimitTextbox.IsEditable = False
        Me.RotationRightAngleLimitTextbox.Name = "RotationRightAngleLimitTextbox"
        Me.RotationRightAngleLimitTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RotationRightAngleLimitTextbox, CType(resources.GetObject("RotationRightAngleLimitTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RotationRightAngleLimitTextbox.TabStop = False
        Me.RotationRightAngleLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.RotationRightAngleLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RotationRightAngleLimitTextbox.Value = 0
        'Label25
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label25.Name = "Label25"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label25, CType(resources.GetObject("Label25.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RotationLeftAngleLimitTextbox
        resources.ApplyResources(Me.RotationLeftAngleLimitTextbox, "RotationLeftAngleLimitTextbox")
        Me.RotationLeftAngleLimitTextbox.AngleTextBoxWidth = 55
        Me.RotationLeftAngleLimitTextbox.AngularConvention = Nothing
        Me.RotationLeftAngleLimitTextbox.IgnoreAngularConverter = False
        Me.RotationLeftAngleLimitTextbox.IsDumpConvention = False
        Me.RotationLeftAngleLimitTextbox.IsEditable = False
        Me.RotationLeftAngleLimitTextbox.Name = "RotationLeftAngleLimitTextbox"
        Me.RotationLeftAngleLimitTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RotationLeftAngleLimitTextbox, CType(resources.GetObject("RotationLeftAngleLimitTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RotationLeftAngleLimitTextbox.TabStop = False
        Me.RotationLeftAngleLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.RotationLeftAngleLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RotationLeftAngleLimitTextbox.Value = 0
        'Label24
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label24.Name = "Label24"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label24, CType(resources.GetObject("Label24.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox4
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.BackColor = System.Drawing.Color.White
        Me.PictureBox4.Image = My.Resources.Resources.rotation_convention_down
        Me.PictureBox4.Name = "PictureBox4"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox4, CType(resources.GetObject("PictureBox4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox4.TabStop = False
        'PictureBox5
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.Image = My.Resources.Resources.rotation_convention_up
        Me.PictureBox5.Name = "PictureBox5"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox5, CType(resources.GetObject("PictureBox5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox5.TabStop = False
        'TabPage10
        resources.ApplyResources(Me.TabPage10, "TabPage10")
        Me.TabPage10.Controls.Add(Me.PanelEx8)
        Me.TabPage10.Name = "TabPage10"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage10, CType(resources.GetObject("TabPage10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage10.UseVisualStyleBackColor = True
        'PanelEx8
        resources.ApplyResources(Me.PanelEx8, "PanelEx8")
        Me.PanelEx8.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx8.Controls.Add(Me.RodCarouselCapacityTextbox)
        Me.PanelEx8.Controls.Add(Me.GroupBox1)
        Me.PanelEx8.Controls.Add(Me.RodLengthTextbox)
        Me.PanelEx8.Controls.Add(Me.Label22)
        Me.PanelEx8.Controls.Add(Me.PictureBox6)
        Me.PanelEx8.Controls.Add(Me.PictureBox7)
        Me.PanelEx8.Controls.Add(Me.Label21)
        Me.PanelEx8.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx8.Name = "PanelEx8"
        Me.PanelEx8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx8.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx8.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx8.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx8.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx8.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx8.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx8, CType(resources.GetObject("PanelEx8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RodCarouselCapacityTextbox
        resources.ApplyResources(Me.RodCarouselCapacityTextbox, "RodCarouselCapacityTextbox")
        Me.RodCarouselCapacityTextbox.IntegerValue = 0
        Me.RodCarouselCapacityTextbox.KeyPressEventHandler = Nothing
        Me.RodCarouselCapacityTextbox.MaximumValue = 2147483647
        Me.RodCarouselCapacityTextbox.MinimumValue = -2147483648
        Me.RodCarouselCapacityTextbox.Name = "RodCarouselCapacityTextbox"
        Me.RodCarouselCapacityTextbox.PasteEventHandler = Nothing
        Me.RodCarouselCapacityTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.RodCarouselCapacityTextbox, CType(resources.GetObject("RodCarouselCapacityTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RodCarouselCapacityTextbox.ValidatingEventHandler = Nothing
        'GroupBox1
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.RemoveSelectedBitDiameterButton)
        Me.GroupBox1.Controls.Add(Me.AddBitDiameterButton)
        Me.GroupBox1.Controls.Add(Me.BitDiameterGridControl)
        Me.GroupBox1.Name = "GroupBox1"
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupBox1, CType(resources.GetObject("GroupBox1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.GroupBox1.TabStop = False
        'RemoveSelectedBitDiameterButton
        resources.ApplyResources(Me.RemoveSelectedBitDiameterButton, "RemoveSelectedBitDiameterButton")
        Me.RemoveSelectedBitDiameterButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RemoveSelectedBitDiameterButton.Image = My.Resources.Resources.remove_32x32
        Me.RemoveSelectedBitDiameterButton.Name = "RemoveSelectedBitDiameterButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveSelectedBitDiameterButton, CType(resources.GetObject("RemoveSelectedBitDiameterButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'AddBitDiameterButton
        resources.ApplyResources(Me.AddBitDiameterButton, "AddBitDiameterButton")
        Me.AddBitDiameterButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddBitDiameterButton.Image = My.Resources.Resources.add_24x24
        Me.AddBitDiameterButton.Name = "AddBitDiameterButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.AddBitDiameterButton, CType(resources.GetObject("AddBitDiameterButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'BitDiameterGridControl
        resources.ApplyResources(Me.BitDiameterGridControl, "BitDiameterGridControl")
        Me.BitDiameterGridControl.AllowEdit = True
        Me.BitDiameterGridControl.AllowMultipleSelection = True
        Me.BitDiameterGridControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BitDiameterGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.BitDiameterGridControl.DataSource = Nothing
        Me.BitDiameterGridControl.DefaultRowHeight = 0
        Me.BitDiameterGridControl.DisplayBaseUnits = False
        Me.BitDiameterGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
        Me.BitDiameterGridControl.GridTitle = Nothing
        Me.BitDiameterGridControl.HScrollOffset = 0
        Me.BitDiameterGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.BitDiameterGridControl.Name = "BitDiameterGridControl"
        Me.BitDiameterGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.BitDiameterGridControl.ShowCheckBoxes = False
        Me.BitDiameterGridControl.ShowColumnHeaders = True
        Me.BitDiameterGridControl.ShowRowHeaders = False
        Me.SuperTooltip1.SetSuperTooltip(Me.BitDiameterGridControl, CType(resources.GetObject("BitDiameterGridControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.BitDiameterGridControl.VScrollOffset = 0
        'RodLengthTextbox
        resources.ApplyResources(Me.RodLengthTextbox, "RodLengthTextbox")
        Me.RodLengthTextbox.DefaultUnit = Nothing
        Me.RodLengthTextbox.DisplayBaseUnits = True
        Me.RodLengthTextbox.IsEditable = False
        RodLengthComparer.MaximumValue = 1.7976931348623157E+308R
        RodLengthComparer.MinimumValue = -1.7976931348623157E+308R
        Me.RodLengthTextbox.MinMaxCompare = RodLengthComparer
        Me.RodLengthTextbox.Name = "RodLengthTextbox"
        Me.RodLengthTextbox.NumericTextBoxWidth = 55
        Me.RodLengthTextbox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.RodLengthTextbox, CType(resources.GetObject("RodLengthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RodLengthTextbox.TabStop = False
        Me.RodLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Control
        Me.RodLengthTextbox.TextboxEnabled = True
        Me.RodLengthTextbox.Units = Nothing
        Me.RodLengthTextbox.Value = 0
        'Label22
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label22.Name = "Label22"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label22, CType(resources.GetObject("Label22.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox6
        resources.ApplyResources(Me.PictureBox6, "PictureBox6")
        Me.PictureBox6.BackColor = System.Drawing.Color.White
        Me.PictureBox6.Image = My.Resources.Resources.drill_bit
        Me.PictureBox6.Name = "PictureBox6"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox6, CType(resources.GetObject("PictureBox6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox6.TabStop = False
        'PictureBox7
        resources.ApplyResources(Me.PictureBox7, "PictureBox7")
        Me.PictureBox7.BackColor = System.Drawing.Color.White
        Me.PictureBox7.Image = My.Resources.Resources.drill_rod_length
        Me.PictureBox7.Name = "PictureBox7"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox7, CType(resources.GetObject("PictureBox7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox7.TabStop = False
        'Label21
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label21.Name = "Label21"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label21, CType(resources.GetObject("Label21.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'TabPage11
        resources.ApplyResources(Me.TabPage11, "TabPage11")
        Me.TabPage11.Controls.Add(Me.PanelEx9)
        Me.TabPage11.Name = "TabPage11"
        Me.SuperTooltip1.SetSuperTooltip(Me.TabPage11, CType(resources.GetObject("TabPage11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TabPage11.UseVisualStyleBackColor = True
        'PanelEx9
        resources.ApplyResources(Me.PanelEx9, "PanelEx9")
        Me.PanelEx9.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx9.Controls.Add(Me.RingCoordinateSystemControl1)
        Me.PanelEx9.Controls.Add(Me.PictureBox9)
        Me.PanelEx9.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx9.Name = "PanelEx9"
        Me.PanelEx9.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx9.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx9.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx9.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx9.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx9.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx9.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx9.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx9, CType(resources.GetObject("PanelEx9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'RingCoordinateSystemControl1
        resources.ApplyResources(Me.RingCoordinateSystemControl1, "RingCoordinateSystemControl1")
        Me.RingCoordinateSystemControl1.BackColor = System.Drawing.Color.Transparent
        Me.RingCoordinateSystemControl1.Name = "RingCoordinateSystemControl1"
        Me.RingCoordinateSystemControl1.SelectedTransformation = 1
        Me.SuperTooltip1.SetSuperTooltip(Me.RingCoordinateSystemControl1, CType(resources.GetObject("RingCoordinateSystemControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        'PictureBox9
        resources.ApplyResources(Me.PictureBox9, "PictureBox9")
        Me.PictureBox9.Image = My.Resources.Resources.IREDES_Logo
        Me.PictureBox9.Name = "PictureBox9"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox9, CType(resources.GetObject("PictureBox9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PictureBox9.TabStop = False
        'SuperTooltip1
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        'DrillRigReadOnlyView
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.Bar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "DrillRigReadOnlyView"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx4.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FixedPivotsGroupbox.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx6.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.PanelEx7.ResumeLayout(False)
        Me.PanelEx7.PerformLayout()
        Me.ApplyRotationLimitsGroupbox.ResumeLayout(False)
        Me.ApplyRotationLimitsGroupbox.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        Me.PanelEx8.ResumeLayout(False)
        Me.PanelEx8.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage11.ResumeLayout(False)
        Me.PanelEx9.ResumeLayout(False)
        Me.PanelEx9.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
