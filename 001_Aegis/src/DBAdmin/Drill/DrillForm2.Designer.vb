Imports UUBase.Common.Math.Units
Imports calmeZo.Aegis.ResourcesManager
Imports calmeZo.GlobalResources
Imports mygeneric
Imports System.ComponentModel

Namespace DBAdmin.Drill
    Partial Class DrillForm2
        Inherits ChildFormSuperClass

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DrillForm2))
            Dim MinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer8 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer9 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer10 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer11 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer12 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer13 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim MinMaxComparer14 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Me.DiametersContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
            Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.RemoveFixedPivotButton = New DevComponents.DotNetBar.ButtonX()
            Me.AddFixedPivotButton = New DevComponents.DotNetBar.ButtonX()
            Me.AddNewDumpButton = New DevComponents.DotNetBar.ButtonX()
            Me.DeleteDumpButton = New DevComponents.DotNetBar.ButtonX()
            Me.EditDumpButton = New DevComponents.DotNetBar.ButtonX()
            Me.DeleteRotationButton = New DevComponents.DotNetBar.ButtonX()
            Me.EditRotationButton = New DevComponents.DotNetBar.ButtonX()
            Me.AddNewRotationButton = New DevComponents.DotNetBar.ButtonX()
            Me.RemoveSelectedBitDiameterButton = New DevComponents.DotNetBar.ButtonX()
            Me.AddBitDiameterButton = New DevComponents.DotNetBar.ButtonX()
            Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
            Me.OkButton = New DevComponents.DotNetBar.ButtonX()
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
            Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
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
            Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
            Me.MastPivotOffsetTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label5 = New DevComponents.DotNetBar.LabelX()
            Me.MastLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label8 = New DevComponents.DotNetBar.LabelX()
            Me.MastWidthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label7 = New DevComponents.DotNetBar.LabelX()
            Me.MastRockDrillLengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label6 = New DevComponents.DotNetBar.LabelX()
            Me.PictureBox8 = New System.Windows.Forms.PictureBox()
            Me.TabPage1 = New System.Windows.Forms.TabPage()
            Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
            Me.PictureBox10 = New System.Windows.Forms.PictureBox()
            Me.UseFixedPivotsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.FixedPivotsGroupbox = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.FixedPivotGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
            Me.GridColumn1 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
            Me.GridColumn2 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
            Me.GridColumn3 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
            Me.NeutralPivotOffsetDistanceTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label27 = New DevComponents.DotNetBar.LabelX()
            Me.TabPage8 = New System.Windows.Forms.TabPage()
            Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
            Me.DumpForwardLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
            Me.Label15 = New DevComponents.DotNetBar.LabelX()
            Me.DumpConventionCombobox = New CalteNor.ResizableDropDownComboBox()
            Me.PictureBox3 = New System.Windows.Forms.PictureBox()
            Me.DumpBackwardLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
            Me.Label11 = New DevComponents.DotNetBar.LabelX()
            Me.Label13 = New DevComponents.DotNetBar.LabelX()
            Me.TabPage9 = New System.Windows.Forms.TabPage()
            Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
            Me.Label14 = New DevComponents.DotNetBar.LabelX()
            Me.ApplyRotationLimitsGroupbox = New CalteNor.Common.BindingComponents.CheckedGroupBox(Me.components)
            Me.RotationRightAngleLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
            Me.Label25 = New DevComponents.DotNetBar.LabelX()
            Me.RotationLeftAngleLimitTextbox = New CalteNor.Common.BindingComponents.AngleDisplayTextbox()
            Me.Label24 = New DevComponents.DotNetBar.LabelX()
            Me.RotationConventionCombobox = New CalteNor.ResizableDropDownComboBox()
            Me.PictureBox4 = New System.Windows.Forms.PictureBox()
            Me.PictureBox5 = New System.Windows.Forms.PictureBox()
            Me.TabPage10 = New System.Windows.Forms.TabPage()
            Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
            Me.RodCarouselCapacityTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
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
            Me.DialogGradientPanel = New CalteNor.Common.Components.GradientPanel(Me.components)
            Me.DiametersContextMenuStrip.SuspendLayout()
            Me.PanelEx1.SuspendLayout()
            Me.GroupPanel1.SuspendLayout()
            Me.TabControl1.SuspendLayout()
            Me.TabPage6.SuspendLayout()
            Me.PanelEx2.SuspendLayout()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TabPage7.SuspendLayout()
            Me.PanelEx3.SuspendLayout()
            CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TabPage1.SuspendLayout()
            Me.PanelEx5.SuspendLayout()
            CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.FixedPivotsGroupbox.SuspendLayout()
            Me.TabPage8.SuspendLayout()
            Me.PanelEx4.SuspendLayout()
            CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TabPage9.SuspendLayout()
            Me.PanelEx6.SuspendLayout()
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
            Me.DialogGradientPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'DiametersContextMenuStrip
            '
            resources.ApplyResources(Me.DiametersContextMenuStrip, "DiametersContextMenuStrip")
            Me.DiametersContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem})
            Me.DiametersContextMenuStrip.Name = "DiametersContextMenuStrip"
            Me.ToolTip1.SetToolTip(Me.DiametersContextMenuStrip, resources.GetString("DiametersContextMenuStrip.ToolTip"))
            '
            'AddToolStripMenuItem
            '
            resources.ApplyResources(Me.AddToolStripMenuItem, "AddToolStripMenuItem")
            Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
            '
            'ToolStripMenuItem1
            '
            resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
            Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
            '
            'DeleteToolStripMenuItem
            '
            resources.ApplyResources(Me.DeleteToolStripMenuItem, "DeleteToolStripMenuItem")
            Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
            '
            'RemoveFixedPivotButton
            '
            resources.ApplyResources(Me.RemoveFixedPivotButton, "RemoveFixedPivotButton")
            Me.RemoveFixedPivotButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.RemoveFixedPivotButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
            Me.RemoveFixedPivotButton.Image = Global.Aegis.My.Resources.Resources.remove_24x24
            Me.RemoveFixedPivotButton.Name = "RemoveFixedPivotButton"
            Me.RemoveFixedPivotButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.ToolTip1.SetToolTip(Me.RemoveFixedPivotButton, resources.GetString("RemoveFixedPivotButton.ToolTip"))
            '
            'AddFixedPivotButton
            '
            resources.ApplyResources(Me.AddFixedPivotButton, "AddFixedPivotButton")
            Me.AddFixedPivotButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.AddFixedPivotButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
            Me.AddFixedPivotButton.Image = Global.Aegis.My.Resources.Resources.add_24x24
            Me.AddFixedPivotButton.Name = "AddFixedPivotButton"
            Me.AddFixedPivotButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.ToolTip1.SetToolTip(Me.AddFixedPivotButton, resources.GetString("AddFixedPivotButton.ToolTip"))
            '
            'AddNewDumpButton
            '
            resources.ApplyResources(Me.AddNewDumpButton, "AddNewDumpButton")
            Me.AddNewDumpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.AddNewDumpButton.Image = Global.Aegis.My.Resources.Resources.add_24x24
            Me.AddNewDumpButton.Name = "AddNewDumpButton"
            Me.ToolTip1.SetToolTip(Me.AddNewDumpButton, resources.GetString("AddNewDumpButton.ToolTip"))
            '
            'DeleteDumpButton
            '
            resources.ApplyResources(Me.DeleteDumpButton, "DeleteDumpButton")
            Me.DeleteDumpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.DeleteDumpButton.Image = Global.Aegis.My.Resources.Resources.remove_32x32
            Me.DeleteDumpButton.Name = "DeleteDumpButton"
            Me.ToolTip1.SetToolTip(Me.DeleteDumpButton, resources.GetString("DeleteDumpButton.ToolTip"))
            '
            'EditDumpButton
            '
            resources.ApplyResources(Me.EditDumpButton, "EditDumpButton")
            Me.EditDumpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.EditDumpButton.Image = Global.Aegis.My.Resources.Resources.edit_24x24
            Me.EditDumpButton.Name = "EditDumpButton"
            Me.ToolTip1.SetToolTip(Me.EditDumpButton, resources.GetString("EditDumpButton.ToolTip"))
            '
            'DeleteRotationButton
            '
            resources.ApplyResources(Me.DeleteRotationButton, "DeleteRotationButton")
            Me.DeleteRotationButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.DeleteRotationButton.Image = Global.Aegis.My.Resources.Resources.remove_32x32
            Me.DeleteRotationButton.Name = "DeleteRotationButton"
            Me.ToolTip1.SetToolTip(Me.DeleteRotationButton, resources.GetString("DeleteRotationButton.ToolTip"))
            '
            'EditRotationButton
            '
            resources.ApplyResources(Me.EditRotationButton, "EditRotationButton")
            Me.EditRotationButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.EditRotationButton.Image = Global.Aegis.My.Resources.Resources.edit_24x24
            Me.EditRotationButton.Name = "EditRotationButton"
            Me.ToolTip1.SetToolTip(Me.EditRotationButton, resources.GetString("EditRotationButton.ToolTip"))
            '
            'AddNewRotationButton
            '
            resources.ApplyResources(Me.AddNewRotationButton, "AddNewRotationButton")
            Me.AddNewRotationButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.AddNewRotationButton.Image = Global.Aegis.My.Resources.Resources.add_24x24
            Me.AddNewRotationButton.Name = "AddNewRotationButton"
            Me.ToolTip1.SetToolTip(Me.AddNewRotationButton, resources.GetString("AddNewRotationButton.ToolTip"))
            '
            'RemoveSelectedBitDiameterButton
            '
            resources.ApplyResources(Me.RemoveSelectedBitDiameterButton, "RemoveSelectedBitDiameterButton")
            Me.RemoveSelectedBitDiameterButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.RemoveSelectedBitDiameterButton.Image = Global.Aegis.My.Resources.Resources.remove_32x32
            Me.RemoveSelectedBitDiameterButton.Name = "RemoveSelectedBitDiameterButton"
            Me.ToolTip1.SetToolTip(Me.RemoveSelectedBitDiameterButton, resources.GetString("RemoveSelectedBitDiameterButton.ToolTip"))
            '
            'AddBitDiameterButton
            '
            resources.ApplyResources(Me.AddBitDiameterButton, "AddBitDiameterButton")
            Me.AddBitDiameterButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.AddBitDiameterButton.Image = Global.Aegis.My.Resources.Resources.add_24x24
            Me.AddBitDiameterButton.Name = "AddBitDiameterButton"
            Me.ToolTip1.SetToolTip(Me.AddBitDiameterButton, resources.GetString("AddBitDiameterButton.ToolTip"))
            '
            'Cancel_Button
            '
            resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
            Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.Cancel_Button.Name = "Cancel_Button"
            Me.ToolTip1.SetToolTip(Me.Cancel_Button, resources.GetString("Cancel_Button.ToolTip"))
            '
            'OkButton
            '
            resources.ApplyResources(Me.OkButton, "OkButton")
            Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.OkButton.Name = "OkButton"
            Me.ToolTip1.SetToolTip(Me.OkButton, resources.GetString("OkButton.ToolTip"))
            '
            'PanelEx1
            '
            resources.ApplyResources(Me.PanelEx1, "PanelEx1")
            Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.PanelEx1.Controls.Add(Me.GroupPanel1)
            Me.PanelEx1.Controls.Add(Me.TabControl1)
            Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
            Me.PanelEx1.Name = "PanelEx1"
            Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.PanelEx1.Style.GradientAngle = 90
            Me.ToolTip1.SetToolTip(Me.PanelEx1, resources.GetString("PanelEx1.ToolTip"))
            '
            'GroupPanel1
            '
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
            '
            '
            '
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
            Me.ToolTip1.SetToolTip(Me.GroupPanel1, resources.GetString("GroupPanel1.ToolTip"))
            '
            'IDTextBox
            '
            resources.ApplyResources(Me.IDTextBox, "IDTextBox")
            Me.IDTextBox.IntegerValue = 0
            Me.IDTextBox.KeyPressEventHandler = Nothing
            Me.IDTextBox.MaximumValue = 2147483647
            Me.IDTextBox.MinimumValue = -2147483648
            Me.IDTextBox.Name = "IDTextBox"
            Me.IDTextBox.PasteEventHandler = Nothing
            Me.IDTextBox.ReadOnly = True
            Me.IDTextBox.TabStop = False
            Me.ToolTip1.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip"))
            Me.IDTextBox.ValidatingEventHandler = Nothing
            '
            'Label12
            '
            resources.ApplyResources(Me.Label12, "Label12")
            '
            '
            '
            Me.Label12.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label12.Name = "Label12"
            Me.ToolTip1.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
            '
            'CommentsTextbox
            '
            resources.ApplyResources(Me.CommentsTextbox, "CommentsTextbox")
            Me.CommentsTextbox.KeyPressEventHandler = Nothing
            Me.CommentsTextbox.Name = "CommentsTextbox"
            Me.CommentsTextbox.PasteEventHandler = Nothing
            Me.ToolTip1.SetToolTip(Me.CommentsTextbox, resources.GetString("CommentsTextbox.ToolTip"))
            Me.CommentsTextbox.ValidatingEventHandler = Nothing
            '
            'RigManufacturerTextbox
            '
            resources.ApplyResources(Me.RigManufacturerTextbox, "RigManufacturerTextbox")
            Me.RigManufacturerTextbox.KeyPressEventHandler = Nothing
            Me.RigManufacturerTextbox.Name = "RigManufacturerTextbox"
            Me.RigManufacturerTextbox.PasteEventHandler = Nothing
            Me.ToolTip1.SetToolTip(Me.RigManufacturerTextbox, resources.GetString("RigManufacturerTextbox.ToolTip"))
            Me.RigManufacturerTextbox.ValidatingEventHandler = Nothing
            '
            'Label2
            '
            resources.ApplyResources(Me.Label2, "Label2")
            '
            '
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label2.Name = "Label2"
            Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
            '
            'RigNameTextbox
            '
            resources.ApplyResources(Me.RigNameTextbox, "RigNameTextbox")
            Me.RigNameTextbox.AllowNullStrings = True
            Me.RigNameTextbox.KeyPressEventHandler = Nothing
            Me.RigNameTextbox.Name = "RigNameTextbox"
            Me.RigNameTextbox.PasteEventHandler = Nothing
            Me.ToolTip1.SetToolTip(Me.RigNameTextbox, resources.GetString("RigNameTextbox.ToolTip"))
            Me.RigNameTextbox.ValidatingEventHandler = Nothing
            '
            'Label1
            '
            resources.ApplyResources(Me.Label1, "Label1")
            '
            '
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label1.Name = "Label1"
            Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
            '
            'Label20
            '
            resources.ApplyResources(Me.Label20, "Label20")
            '
            '
            '
            Me.Label20.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label20.Name = "Label20"
            Me.ToolTip1.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
            '
            'TabControl1
            '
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
            Me.ToolTip1.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
            '
            'TabPage6
            '
            resources.ApplyResources(Me.TabPage6, "TabPage6")
            Me.TabPage6.Controls.Add(Me.PanelEx2)
            Me.TabPage6.Name = "TabPage6"
            Me.ToolTip1.SetToolTip(Me.TabPage6, resources.GetString("TabPage6.ToolTip"))
            Me.TabPage6.UseVisualStyleBackColor = True
            '
            'PanelEx2
            '
            resources.ApplyResources(Me.PanelEx2, "PanelEx2")
            Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.PanelEx2.Controls.Add(Me.RigPivotPointDistanceUnitNumericDisplayTextbox)
            Me.PanelEx2.Controls.Add(Me.PictureBox1)
            Me.PanelEx2.Controls.Add(Me.Label17)
            Me.PanelEx2.Controls.Add(Me.Label9)
            Me.PanelEx2.Controls.Add(Me.Label16)
            Me.PanelEx2.Controls.Add(Me.Label19)
            Me.PanelEx2.Controls.Add(Me.Label4)
            Me.PanelEx2.Controls.Add(Me.RigLengthTextBox)
            Me.PanelEx2.Controls.Add(Me.RigLeftWallOffsetTextbox)
            Me.PanelEx2.Controls.Add(Me.Label3)
            Me.PanelEx2.Controls.Add(Me.Label23)
            Me.PanelEx2.Controls.Add(Me.RigPivotPointHeightTextbox)
            Me.PanelEx2.Controls.Add(Me.RigHeightTextbox)
            Me.PanelEx2.Controls.Add(Me.PictureBox2)
            Me.PanelEx2.Controls.Add(Me.RigWidthTextbox)
            Me.PanelEx2.Controls.Add(Me.MaximumHoleLengthTextbox)
            Me.PanelEx2.Controls.Add(Me.RigRightWallOffsetTextbox)
            Me.PanelEx2.Controls.Add(Me.Label10)
            Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
            Me.PanelEx2.Name = "PanelEx2"
            Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
            Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
            Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
            Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
            Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.PanelEx2.Style.GradientAngle = 90
            Me.ToolTip1.SetToolTip(Me.PanelEx2, resources.GetString("PanelEx2.ToolTip"))
            '
            'RigPivotPointDistanceUnitNumericDisplayTextbox
            '
            resources.ApplyResources(Me.RigPivotPointDistanceUnitNumericDisplayTextbox, "RigPivotPointDistanceUnitNumericDisplayTextbox")
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.DefaultUnit = "mm"
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.IsEditable = True
            MinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer1.MinimumValue = 0R
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.MinMaxCompare = MinMaxComparer1
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Name = "RigPivotPointDistanceUnitNumericDisplayTextbox"
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigPivotPointDistanceUnitNumericDisplayTextbox, resources.GetString("RigPivotPointDistanceUnitNumericDisplayTextbox.ToolTip"))
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Units = Nothing
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Value = 0R
            '
            'PictureBox1
            '
            resources.ApplyResources(Me.PictureBox1, "PictureBox1")
            Me.PictureBox1.BackColor = System.Drawing.Color.White
            Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.drill_profile_dimensions
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
            '
            'Label17
            '
            resources.ApplyResources(Me.Label17, "Label17")
            '
            '
            '
            Me.Label17.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label17.Name = "Label17"
            Me.ToolTip1.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
            '
            'Label9
            '
            resources.ApplyResources(Me.Label9, "Label9")
            '
            '
            '
            Me.Label9.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label9.Name = "Label9"
            Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
            '
            'Label16
            '
            resources.ApplyResources(Me.Label16, "Label16")
            '
            '
            '
            Me.Label16.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label16.Name = "Label16"
            Me.ToolTip1.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
            '
            'Label19
            '
            resources.ApplyResources(Me.Label19, "Label19")
            '
            '
            '
            Me.Label19.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label19.Name = "Label19"
            Me.ToolTip1.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
            '
            'Label4
            '
            resources.ApplyResources(Me.Label4, "Label4")
            '
            '
            '
            Me.Label4.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label4.Name = "Label4"
            Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
            '
            'RigLengthTextBox
            '
            resources.ApplyResources(Me.RigLengthTextBox, "RigLengthTextBox")
            Me.RigLengthTextBox.BackColor = System.Drawing.Color.Transparent
            Me.RigLengthTextBox.DefaultUnit = "mm"
            Me.RigLengthTextBox.DisplayBaseUnits = True
            Me.RigLengthTextBox.IsEditable = True
            MinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
            Me.RigLengthTextBox.MinMaxCompare = MinMaxComparer2
            Me.RigLengthTextBox.Name = "RigLengthTextBox"
            Me.RigLengthTextBox.NumericTextBoxWidth = 55
            Me.RigLengthTextBox.RoundingProvider = Nothing
            Me.RigLengthTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigLengthTextBox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigLengthTextBox, resources.GetString("RigLengthTextBox.ToolTip"))
            Me.RigLengthTextBox.Units = Nothing
            Me.RigLengthTextBox.Value = 0R
            '
            'RigLeftWallOffsetTextbox
            '
            resources.ApplyResources(Me.RigLeftWallOffsetTextbox, "RigLeftWallOffsetTextbox")
            Me.RigLeftWallOffsetTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigLeftWallOffsetTextbox.DefaultUnit = "mm"
            Me.RigLeftWallOffsetTextbox.DisplayBaseUnits = True
            Me.RigLeftWallOffsetTextbox.IsEditable = True
            MinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer3.MinimumValue = -1.7976931348623157E+308R
            Me.RigLeftWallOffsetTextbox.MinMaxCompare = MinMaxComparer3
            Me.RigLeftWallOffsetTextbox.Name = "RigLeftWallOffsetTextbox"
            Me.RigLeftWallOffsetTextbox.NumericTextBoxWidth = 55
            Me.RigLeftWallOffsetTextbox.RoundingProvider = Nothing
            Me.RigLeftWallOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigLeftWallOffsetTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigLeftWallOffsetTextbox, resources.GetString("RigLeftWallOffsetTextbox.ToolTip"))
            Me.RigLeftWallOffsetTextbox.Units = Nothing
            Me.RigLeftWallOffsetTextbox.Value = 0R
            '
            'Label3
            '
            resources.ApplyResources(Me.Label3, "Label3")
            '
            '
            '
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label3.Name = "Label3"
            Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
            '
            'Label23
            '
            resources.ApplyResources(Me.Label23, "Label23")
            '
            '
            '
            Me.Label23.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label23.Name = "Label23"
            Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
            '
            'RigPivotPointHeightTextbox
            '
            resources.ApplyResources(Me.RigPivotPointHeightTextbox, "RigPivotPointHeightTextbox")
            Me.RigPivotPointHeightTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigPivotPointHeightTextbox.DefaultUnit = "mm"
            Me.RigPivotPointHeightTextbox.DisplayBaseUnits = True
            Me.RigPivotPointHeightTextbox.IsEditable = True
            MinMaxComparer4.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer4.MinimumValue = -1.7976931348623157E+308R
            Me.RigPivotPointHeightTextbox.MinMaxCompare = MinMaxComparer4
            Me.RigPivotPointHeightTextbox.Name = "RigPivotPointHeightTextbox"
            Me.RigPivotPointHeightTextbox.NumericTextBoxWidth = 55
            Me.RigPivotPointHeightTextbox.RoundingProvider = Nothing
            Me.RigPivotPointHeightTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigPivotPointHeightTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigPivotPointHeightTextbox, resources.GetString("RigPivotPointHeightTextbox.ToolTip"))
            Me.RigPivotPointHeightTextbox.Units = Nothing
            Me.RigPivotPointHeightTextbox.Value = 0R
            '
            'RigHeightTextbox
            '
            resources.ApplyResources(Me.RigHeightTextbox, "RigHeightTextbox")
            Me.RigHeightTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigHeightTextbox.DefaultUnit = "mm"
            Me.RigHeightTextbox.DisplayBaseUnits = True
            Me.RigHeightTextbox.IsEditable = True
            MinMaxComparer5.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer5.MinimumValue = -1.7976931348623157E+308R
            Me.RigHeightTextbox.MinMaxCompare = MinMaxComparer5
            Me.RigHeightTextbox.Name = "RigHeightTextbox"
            Me.RigHeightTextbox.NumericTextBoxWidth = 55
            Me.RigHeightTextbox.RoundingProvider = Nothing
            Me.RigHeightTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigHeightTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigHeightTextbox, resources.GetString("RigHeightTextbox.ToolTip"))
            Me.RigHeightTextbox.Units = Nothing
            Me.RigHeightTextbox.Value = 0R
            '
            'PictureBox2
            '
            resources.ApplyResources(Me.PictureBox2, "PictureBox2")
            Me.PictureBox2.BackColor = System.Drawing.Color.White
            Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.drill_left_right_wall_offsets_v2
            Me.PictureBox2.Name = "PictureBox2"
            Me.PictureBox2.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
            '
            'RigWidthTextbox
            '
            resources.ApplyResources(Me.RigWidthTextbox, "RigWidthTextbox")
            Me.RigWidthTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigWidthTextbox.DefaultUnit = "mm"
            Me.RigWidthTextbox.DisplayBaseUnits = True
            Me.RigWidthTextbox.IsEditable = True
            MinMaxComparer6.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer6.MinimumValue = -1.7976931348623157E+308R
            Me.RigWidthTextbox.MinMaxCompare = MinMaxComparer6
            Me.RigWidthTextbox.Name = "RigWidthTextbox"
            Me.RigWidthTextbox.NumericTextBoxWidth = 55
            Me.RigWidthTextbox.RoundingProvider = Nothing
            Me.RigWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigWidthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigWidthTextbox, resources.GetString("RigWidthTextbox.ToolTip"))
            Me.RigWidthTextbox.Units = Nothing
            Me.RigWidthTextbox.Value = 0R
            '
            'MaximumHoleLengthTextbox
            '
            resources.ApplyResources(Me.MaximumHoleLengthTextbox, "MaximumHoleLengthTextbox")
            Me.MaximumHoleLengthTextbox.BackColor = System.Drawing.Color.Transparent
            Me.MaximumHoleLengthTextbox.DefaultUnit = "mm"
            Me.MaximumHoleLengthTextbox.DisplayBaseUnits = True
            Me.MaximumHoleLengthTextbox.IsEditable = True
            MinMaxComparer7.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer7.MinimumValue = -1.7976931348623157E+308R
            Me.MaximumHoleLengthTextbox.MinMaxCompare = MinMaxComparer7
            Me.MaximumHoleLengthTextbox.Name = "MaximumHoleLengthTextbox"
            Me.MaximumHoleLengthTextbox.NumericTextBoxWidth = 55
            Me.MaximumHoleLengthTextbox.RoundingProvider = Nothing
            Me.MaximumHoleLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MaximumHoleLengthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.MaximumHoleLengthTextbox, resources.GetString("MaximumHoleLengthTextbox.ToolTip"))
            Me.MaximumHoleLengthTextbox.Units = Nothing
            Me.MaximumHoleLengthTextbox.Value = 0R
            '
            'RigRightWallOffsetTextbox
            '
            resources.ApplyResources(Me.RigRightWallOffsetTextbox, "RigRightWallOffsetTextbox")
            Me.RigRightWallOffsetTextbox.BackColor = System.Drawing.Color.Transparent
            Me.RigRightWallOffsetTextbox.DefaultUnit = "mm"
            Me.RigRightWallOffsetTextbox.DisplayBaseUnits = True
            Me.RigRightWallOffsetTextbox.IsEditable = True
            MinMaxComparer8.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer8.MinimumValue = -1.7976931348623157E+308R
            Me.RigRightWallOffsetTextbox.MinMaxCompare = MinMaxComparer8
            Me.RigRightWallOffsetTextbox.Name = "RigRightWallOffsetTextbox"
            Me.RigRightWallOffsetTextbox.NumericTextBoxWidth = 55
            Me.RigRightWallOffsetTextbox.RoundingProvider = Nothing
            Me.RigRightWallOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RigRightWallOffsetTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RigRightWallOffsetTextbox, resources.GetString("RigRightWallOffsetTextbox.ToolTip"))
            Me.RigRightWallOffsetTextbox.Units = Nothing
            Me.RigRightWallOffsetTextbox.Value = 0R
            '
            'Label10
            '
            resources.ApplyResources(Me.Label10, "Label10")
            '
            '
            '
            Me.Label10.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label10.Name = "Label10"
            Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
            '
            'TabPage7
            '
            resources.ApplyResources(Me.TabPage7, "TabPage7")
            Me.TabPage7.Controls.Add(Me.PanelEx3)
            Me.TabPage7.Name = "TabPage7"
            Me.ToolTip1.SetToolTip(Me.TabPage7, resources.GetString("TabPage7.ToolTip"))
            Me.TabPage7.UseVisualStyleBackColor = True
            '
            'PanelEx3
            '
            resources.ApplyResources(Me.PanelEx3, "PanelEx3")
            Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.PanelEx3.Controls.Add(Me.MastPivotOffsetTextbox)
            Me.PanelEx3.Controls.Add(Me.Label5)
            Me.PanelEx3.Controls.Add(Me.MastLengthTextbox)
            Me.PanelEx3.Controls.Add(Me.Label8)
            Me.PanelEx3.Controls.Add(Me.MastWidthTextbox)
            Me.PanelEx3.Controls.Add(Me.Label7)
            Me.PanelEx3.Controls.Add(Me.MastRockDrillLengthTextbox)
            Me.PanelEx3.Controls.Add(Me.Label6)
            Me.PanelEx3.Controls.Add(Me.PictureBox8)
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
            Me.ToolTip1.SetToolTip(Me.PanelEx3, resources.GetString("PanelEx3.ToolTip"))
            '
            'MastPivotOffsetTextbox
            '
            resources.ApplyResources(Me.MastPivotOffsetTextbox, "MastPivotOffsetTextbox")
            Me.MastPivotOffsetTextbox.DefaultUnit = "mm"
            Me.MastPivotOffsetTextbox.DisplayBaseUnits = True
            Me.MastPivotOffsetTextbox.IsEditable = True
            MinMaxComparer9.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer9.MinimumValue = -1.7976931348623157E+308R
            Me.MastPivotOffsetTextbox.MinMaxCompare = MinMaxComparer9
            Me.MastPivotOffsetTextbox.Name = "MastPivotOffsetTextbox"
            Me.MastPivotOffsetTextbox.NumericTextBoxWidth = 55
            Me.MastPivotOffsetTextbox.RoundingProvider = Nothing
            Me.MastPivotOffsetTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MastPivotOffsetTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.MastPivotOffsetTextbox, resources.GetString("MastPivotOffsetTextbox.ToolTip"))
            Me.MastPivotOffsetTextbox.Units = Nothing
            Me.MastPivotOffsetTextbox.Value = 0R
            '
            'Label5
            '
            resources.ApplyResources(Me.Label5, "Label5")
            '
            '
            '
            Me.Label5.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label5.Name = "Label5"
            Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
            '
            'MastLengthTextbox
            '
            resources.ApplyResources(Me.MastLengthTextbox, "MastLengthTextbox")
            Me.MastLengthTextbox.DefaultUnit = "mm"
            Me.MastLengthTextbox.DisplayBaseUnits = True
            Me.MastLengthTextbox.IsEditable = True
            MinMaxComparer10.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer10.MinimumValue = -1.7976931348623157E+308R
            Me.MastLengthTextbox.MinMaxCompare = MinMaxComparer10
            Me.MastLengthTextbox.Name = "MastLengthTextbox"
            Me.MastLengthTextbox.NumericTextBoxWidth = 55
            Me.MastLengthTextbox.RoundingProvider = Nothing
            Me.MastLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MastLengthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.MastLengthTextbox, resources.GetString("MastLengthTextbox.ToolTip"))
            Me.MastLengthTextbox.Units = Nothing
            Me.MastLengthTextbox.Value = 0R
            '
            'Label8
            '
            resources.ApplyResources(Me.Label8, "Label8")
            '
            '
            '
            Me.Label8.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label8.Name = "Label8"
            Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
            '
            'MastWidthTextbox
            '
            resources.ApplyResources(Me.MastWidthTextbox, "MastWidthTextbox")
            Me.MastWidthTextbox.DefaultUnit = "mm"
            Me.MastWidthTextbox.DisplayBaseUnits = True
            Me.MastWidthTextbox.IsEditable = True
            MinMaxComparer11.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer11.MinimumValue = -1.7976931348623157E+308R
            Me.MastWidthTextbox.MinMaxCompare = MinMaxComparer11
            Me.MastWidthTextbox.Name = "MastWidthTextbox"
            Me.MastWidthTextbox.NumericTextBoxWidth = 55
            Me.MastWidthTextbox.RoundingProvider = Nothing
            Me.MastWidthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MastWidthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.MastWidthTextbox, resources.GetString("MastWidthTextbox.ToolTip"))
            Me.MastWidthTextbox.Units = Nothing
            Me.MastWidthTextbox.Value = 0R
            '
            'Label7
            '
            resources.ApplyResources(Me.Label7, "Label7")
            '
            '
            '
            Me.Label7.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label7.Name = "Label7"
            Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
            '
            'MastRockDrillLengthTextbox
            '
            resources.ApplyResources(Me.MastRockDrillLengthTextbox, "MastRockDrillLengthTextbox")
            Me.MastRockDrillLengthTextbox.DefaultUnit = "mm"
            Me.MastRockDrillLengthTextbox.DisplayBaseUnits = True
            Me.MastRockDrillLengthTextbox.IsEditable = True
            MinMaxComparer12.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer12.MinimumValue = -1.7976931348623157E+308R
            Me.MastRockDrillLengthTextbox.MinMaxCompare = MinMaxComparer12
            Me.MastRockDrillLengthTextbox.Name = "MastRockDrillLengthTextbox"
            Me.MastRockDrillLengthTextbox.NumericTextBoxWidth = 55
            Me.MastRockDrillLengthTextbox.RoundingProvider = Nothing
            Me.MastRockDrillLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MastRockDrillLengthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.MastRockDrillLengthTextbox, resources.GetString("MastRockDrillLengthTextbox.ToolTip"))
            Me.MastRockDrillLengthTextbox.Units = Nothing
            Me.MastRockDrillLengthTextbox.Value = 0R
            '
            'Label6
            '
            resources.ApplyResources(Me.Label6, "Label6")
            '
            '
            '
            Me.Label6.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label6.Name = "Label6"
            Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
            '
            'PictureBox8
            '
            resources.ApplyResources(Me.PictureBox8, "PictureBox8")
            Me.PictureBox8.BackColor = System.Drawing.Color.White
            Me.PictureBox8.Image = Global.Aegis.My.Resources.Resources.drill_mast_dimensions_v2
            Me.PictureBox8.Name = "PictureBox8"
            Me.PictureBox8.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox8, resources.GetString("PictureBox8.ToolTip"))
            '
            'TabPage1
            '
            resources.ApplyResources(Me.TabPage1, "TabPage1")
            Me.TabPage1.Controls.Add(Me.PanelEx5)
            Me.TabPage1.Name = "TabPage1"
            Me.ToolTip1.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
            Me.TabPage1.UseVisualStyleBackColor = True
            '
            'PanelEx5
            '
            resources.ApplyResources(Me.PanelEx5, "PanelEx5")
            Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
            Me.ToolTip1.SetToolTip(Me.PanelEx5, resources.GetString("PanelEx5.ToolTip"))
            '
            'PictureBox10
            '
            resources.ApplyResources(Me.PictureBox10, "PictureBox10")
            Me.PictureBox10.BackColor = System.Drawing.Color.White
            Me.PictureBox10.Image = Global.Aegis.My.Resources.Resources.fixed_pivots_400x300
            Me.PictureBox10.Name = "PictureBox10"
            Me.PictureBox10.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox10, resources.GetString("PictureBox10.ToolTip"))
            '
            'UseFixedPivotsCheckBox
            '
            resources.ApplyResources(Me.UseFixedPivotsCheckBox, "UseFixedPivotsCheckBox")
            '
            '
            '
            Me.UseFixedPivotsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.UseFixedPivotsCheckBox.Name = "UseFixedPivotsCheckBox"
            Me.UseFixedPivotsCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.ToolTip1.SetToolTip(Me.UseFixedPivotsCheckBox, resources.GetString("UseFixedPivotsCheckBox.ToolTip"))
            '
            'FixedPivotsGroupbox
            '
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
            '
            '
            '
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
            Me.ToolTip1.SetToolTip(Me.FixedPivotsGroupbox, resources.GetString("FixedPivotsGroupbox.ToolTip"))
            '
            'FixedPivotGrid
            '
            resources.ApplyResources(Me.FixedPivotGrid, "FixedPivotGrid")
            '
            '
            '
            Me.FixedPivotGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
            Me.FixedPivotGrid.LicenseKey = "<SUPERGRID_LICENSE_KEY>"
            Me.FixedPivotGrid.Name = "FixedPivotGrid"
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.AllowRowDelete = True
            Me.FixedPivotGrid.PrimaryGrid.AllowRowInsert = True
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.Caption.Text = resources.GetString("resource.Text")
            Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn1)
            Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn2)
            Me.FixedPivotGrid.PrimaryGrid.Columns.Add(Me.GridColumn3)
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.Footer.Text = resources.GetString("resource.Text1")
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.GroupByRow.Text = resources.GetString("resource.Text2")
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.Header.Text = resources.GetString("resource.Text3")
            Me.FixedPivotGrid.PrimaryGrid.NoRowsText = resources.GetString("FixedPivotGrid.PrimaryGrid.NoRowsText")
            Me.FixedPivotGrid.PrimaryGrid.NullString = resources.GetString("FixedPivotGrid.PrimaryGrid.NullString")
            Me.FixedPivotGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.RowWithCellHighlight
            '
            '
            '
            Me.FixedPivotGrid.PrimaryGrid.Title.Text = resources.GetString("resource.Text4")
            Me.FixedPivotGrid.PrimaryGrid.UseAlternateColumnStyle = True
            Me.FixedPivotGrid.PrimaryGrid.UseAlternateRowStyle = True
            Me.ToolTip1.SetToolTip(Me.FixedPivotGrid, resources.GetString("FixedPivotGrid.ToolTip"))
            '
            'GridColumn1
            '
            Me.GridColumn1.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
            Me.GridColumn1.DefaultNewRowCellValue = "0"
            Me.GridColumn1.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
            resources.ApplyResources(Me.GridColumn1, "GridColumn1")
            Me.GridColumn1.MinimumWidth = 25
            Me.GridColumn1.Name = "FixedPivotCoordinate"
            Me.GridColumn1.NullString = "0"
            Me.GridColumn1.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.ReverseToggle
            '
            'GridColumn2
            '
            Me.GridColumn2.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
            Me.GridColumn2.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
            resources.ApplyResources(Me.GridColumn2, "GridColumn2")
            Me.GridColumn2.MinimumWidth = 25
            Me.GridColumn2.Name = "FixedPivotNeutralRotationDistance"
            Me.GridColumn2.NullString = "0"
            Me.GridColumn2.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.ReverseToggle
            '
            'GridColumn3
            '
            Me.GridColumn3.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
            Me.GridColumn3.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl)
            resources.ApplyResources(Me.GridColumn3, "GridColumn3")
            Me.GridColumn3.MinimumWidth = 25
            Me.GridColumn3.Name = "HorizontalOffsetC"
            Me.GridColumn3.ResizeMode = DevComponents.DotNetBar.SuperGrid.ColumnResizeMode.ResizeDisabled
            '
            'NeutralPivotOffsetDistanceTextbox
            '
            resources.ApplyResources(Me.NeutralPivotOffsetDistanceTextbox, "NeutralPivotOffsetDistanceTextbox")
            Me.NeutralPivotOffsetDistanceTextbox.DefaultUnit = "mm"
            Me.NeutralPivotOffsetDistanceTextbox.DisplayBaseUnits = True
            Me.NeutralPivotOffsetDistanceTextbox.IsEditable = True
            MinMaxComparer13.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer13.MinimumValue = -1.7976931348623157E+308R
            Me.NeutralPivotOffsetDistanceTextbox.MinMaxCompare = MinMaxComparer13
            Me.NeutralPivotOffsetDistanceTextbox.Name = "NeutralPivotOffsetDistanceTextbox"
            Me.NeutralPivotOffsetDistanceTextbox.NumericTextBoxWidth = 55
            Me.NeutralPivotOffsetDistanceTextbox.RoundingProvider = Nothing
            Me.NeutralPivotOffsetDistanceTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.NeutralPivotOffsetDistanceTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.NeutralPivotOffsetDistanceTextbox, resources.GetString("NeutralPivotOffsetDistanceTextbox.ToolTip"))
            Me.NeutralPivotOffsetDistanceTextbox.Units = Nothing
            Me.NeutralPivotOffsetDistanceTextbox.Value = 0R
            '
            'Label27
            '
            resources.ApplyResources(Me.Label27, "Label27")
            '
            '
            '
            Me.Label27.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label27.Name = "Label27"
            Me.ToolTip1.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
            Me.Label27.WordWrap = True
            '
            'TabPage8
            '
            resources.ApplyResources(Me.TabPage8, "TabPage8")
            Me.TabPage8.Controls.Add(Me.PanelEx4)
            Me.TabPage8.Name = "TabPage8"
            Me.ToolTip1.SetToolTip(Me.TabPage8, resources.GetString("TabPage8.ToolTip"))
            Me.TabPage8.UseVisualStyleBackColor = True
            '
            'PanelEx4
            '
            resources.ApplyResources(Me.PanelEx4, "PanelEx4")
            Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.PanelEx4.Controls.Add(Me.DumpForwardLimitTextbox)
            Me.PanelEx4.Controls.Add(Me.Label15)
            Me.PanelEx4.Controls.Add(Me.DumpConventionCombobox)
            Me.PanelEx4.Controls.Add(Me.PictureBox3)
            Me.PanelEx4.Controls.Add(Me.DumpBackwardLimitTextbox)
            Me.PanelEx4.Controls.Add(Me.AddNewDumpButton)
            Me.PanelEx4.Controls.Add(Me.Label11)
            Me.PanelEx4.Controls.Add(Me.Label13)
            Me.PanelEx4.Controls.Add(Me.DeleteDumpButton)
            Me.PanelEx4.Controls.Add(Me.EditDumpButton)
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
            Me.ToolTip1.SetToolTip(Me.PanelEx4, resources.GetString("PanelEx4.ToolTip"))
            '
            'DumpForwardLimitTextbox
            '
            resources.ApplyResources(Me.DumpForwardLimitTextbox, "DumpForwardLimitTextbox")
            Me.DumpForwardLimitTextbox.AngleTextBoxWidth = 55
            Me.DumpForwardLimitTextbox.AngularConvention = Nothing
            Me.DumpForwardLimitTextbox.BackColor = System.Drawing.Color.Transparent
            Me.DumpForwardLimitTextbox.IgnoreAngularConverter = False
            Me.DumpForwardLimitTextbox.IsDumpConvention = False
            Me.DumpForwardLimitTextbox.IsEditable = True
            Me.DumpForwardLimitTextbox.Name = "DumpForwardLimitTextbox"
            Me.DumpForwardLimitTextbox.RoundingProvider = Nothing
            Me.DumpForwardLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
            Me.DumpForwardLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ToolTip1.SetToolTip(Me.DumpForwardLimitTextbox, resources.GetString("DumpForwardLimitTextbox.ToolTip"))
            Me.DumpForwardLimitTextbox.Value = 0R
            '
            'Label15
            '
            resources.ApplyResources(Me.Label15, "Label15")
            '
            '
            '
            Me.Label15.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label15.Name = "Label15"
            Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
            '
            'DumpConventionCombobox
            '
            resources.ApplyResources(Me.DumpConventionCombobox, "DumpConventionCombobox")
            Me.DumpConventionCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.DumpConventionCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.DumpConventionCombobox.EnableResizableDropDown = False
            Me.DumpConventionCombobox.Name = "DumpConventionCombobox"
            Me.DumpConventionCombobox.PopupCloseButtonVisible = False
            Me.DumpConventionCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.ToolTip1.SetToolTip(Me.DumpConventionCombobox, resources.GetString("DumpConventionCombobox.ToolTip"))
            '
            'PictureBox3
            '
            resources.ApplyResources(Me.PictureBox3, "PictureBox3")
            Me.PictureBox3.BackColor = System.Drawing.Color.White
            Me.PictureBox3.Image = Global.Aegis.My.Resources.Resources.dump_convention
            Me.PictureBox3.Name = "PictureBox3"
            Me.PictureBox3.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox3, resources.GetString("PictureBox3.ToolTip"))
            '
            'DumpBackwardLimitTextbox
            '
            resources.ApplyResources(Me.DumpBackwardLimitTextbox, "DumpBackwardLimitTextbox")
            Me.DumpBackwardLimitTextbox.AngleTextBoxWidth = 55
            Me.DumpBackwardLimitTextbox.AngularConvention = Nothing
            Me.DumpBackwardLimitTextbox.BackColor = System.Drawing.Color.Transparent
            Me.DumpBackwardLimitTextbox.IgnoreAngularConverter = False
            Me.DumpBackwardLimitTextbox.IsDumpConvention = False
            Me.DumpBackwardLimitTextbox.IsEditable = True
            Me.DumpBackwardLimitTextbox.Name = "DumpBackwardLimitTextbox"
            Me.DumpBackwardLimitTextbox.RoundingProvider = Nothing
            Me.DumpBackwardLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
            Me.DumpBackwardLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ToolTip1.SetToolTip(Me.DumpBackwardLimitTextbox, resources.GetString("DumpBackwardLimitTextbox.ToolTip"))
            Me.DumpBackwardLimitTextbox.Value = 0R
            '
            'Label11
            '
            resources.ApplyResources(Me.Label11, "Label11")
            '
            '
            '
            Me.Label11.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label11.Name = "Label11"
            Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
            '
            'Label13
            '
            resources.ApplyResources(Me.Label13, "Label13")
            '
            '
            '
            Me.Label13.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label13.Name = "Label13"
            Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
            '
            'TabPage9
            '
            resources.ApplyResources(Me.TabPage9, "TabPage9")
            Me.TabPage9.Controls.Add(Me.PanelEx6)
            Me.TabPage9.Name = "TabPage9"
            Me.ToolTip1.SetToolTip(Me.TabPage9, resources.GetString("TabPage9.ToolTip"))
            Me.TabPage9.UseVisualStyleBackColor = True
            '
            'PanelEx6
            '
            resources.ApplyResources(Me.PanelEx6, "PanelEx6")
            Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.PanelEx6.Controls.Add(Me.DeleteRotationButton)
            Me.PanelEx6.Controls.Add(Me.Label14)
            Me.PanelEx6.Controls.Add(Me.ApplyRotationLimitsGroupbox)
            Me.PanelEx6.Controls.Add(Me.RotationConventionCombobox)
            Me.PanelEx6.Controls.Add(Me.EditRotationButton)
            Me.PanelEx6.Controls.Add(Me.PictureBox4)
            Me.PanelEx6.Controls.Add(Me.PictureBox5)
            Me.PanelEx6.Controls.Add(Me.AddNewRotationButton)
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
            Me.ToolTip1.SetToolTip(Me.PanelEx6, resources.GetString("PanelEx6.ToolTip"))
            '
            'Label14
            '
            resources.ApplyResources(Me.Label14, "Label14")
            '
            '
            '
            Me.Label14.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label14.Name = "Label14"
            Me.ToolTip1.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
            '
            'ApplyRotationLimitsGroupbox
            '
            resources.ApplyResources(Me.ApplyRotationLimitsGroupbox, "ApplyRotationLimitsGroupbox")
            Me.ApplyRotationLimitsGroupbox.Checked = True
            Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.RotationRightAngleLimitTextbox)
            Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.Label25)
            Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.RotationLeftAngleLimitTextbox)
            Me.ApplyRotationLimitsGroupbox.Controls.Add(Me.Label24)
            Me.ApplyRotationLimitsGroupbox.Name = "ApplyRotationLimitsGroupbox"
            Me.ApplyRotationLimitsGroupbox.TabStop = False
            Me.ToolTip1.SetToolTip(Me.ApplyRotationLimitsGroupbox, resources.GetString("ApplyRotationLimitsGroupbox.ToolTip"))
            '
            'RotationRightAngleLimitTextbox
            '
            resources.ApplyResources(Me.RotationRightAngleLimitTextbox, "RotationRightAngleLimitTextbox")
            Me.RotationRightAngleLimitTextbox.AngleTextBoxWidth = 55
            Me.RotationRightAngleLimitTextbox.AngularConvention = Nothing
            Me.RotationRightAngleLimitTextbox.IgnoreAngularConverter = False
            Me.RotationRightAngleLimitTextbox.IsDumpConvention = False
            Me.RotationRightAngleLimitTextbox.IsEditable = True
            Me.RotationRightAngleLimitTextbox.Name = "RotationRightAngleLimitTextbox"
            Me.RotationRightAngleLimitTextbox.RoundingProvider = Nothing
            Me.RotationRightAngleLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
            Me.RotationRightAngleLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ToolTip1.SetToolTip(Me.RotationRightAngleLimitTextbox, resources.GetString("RotationRightAngleLimitTextbox.ToolTip"))
            Me.RotationRightAngleLimitTextbox.Value = 0R
            '
            'Label25
            '
            resources.ApplyResources(Me.Label25, "Label25")
            '
            '
            '
            Me.Label25.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label25.Name = "Label25"
            Me.ToolTip1.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
            '
            'RotationLeftAngleLimitTextbox
            '
            resources.ApplyResources(Me.RotationLeftAngleLimitTextbox, "RotationLeftAngleLimitTextbox")
            Me.RotationLeftAngleLimitTextbox.AngleTextBoxWidth = 55
            Me.RotationLeftAngleLimitTextbox.AngularConvention = Nothing
            Me.RotationLeftAngleLimitTextbox.IgnoreAngularConverter = False
            Me.RotationLeftAngleLimitTextbox.IsDumpConvention = False
            Me.RotationLeftAngleLimitTextbox.IsEditable = True
            Me.RotationLeftAngleLimitTextbox.Name = "RotationLeftAngleLimitTextbox"
            Me.RotationLeftAngleLimitTextbox.RoundingProvider = Nothing
            Me.RotationLeftAngleLimitTextbox.TextboxAlignment = System.Windows.Forms.HorizontalAlignment.Right
            Me.RotationLeftAngleLimitTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ToolTip1.SetToolTip(Me.RotationLeftAngleLimitTextbox, resources.GetString("RotationLeftAngleLimitTextbox.ToolTip"))
            Me.RotationLeftAngleLimitTextbox.Value = 0R
            '
            'Label24
            '
            resources.ApplyResources(Me.Label24, "Label24")
            '
            '
            '
            Me.Label24.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label24.Name = "Label24"
            Me.ToolTip1.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
            '
            'RotationConventionCombobox
            '
            resources.ApplyResources(Me.RotationConventionCombobox, "RotationConventionCombobox")
            Me.RotationConventionCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.RotationConventionCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.RotationConventionCombobox.EnableResizableDropDown = False
            Me.RotationConventionCombobox.Name = "RotationConventionCombobox"
            Me.RotationConventionCombobox.PopupCloseButtonVisible = False
            Me.RotationConventionCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
            Me.ToolTip1.SetToolTip(Me.RotationConventionCombobox, resources.GetString("RotationConventionCombobox.ToolTip"))
            '
            'PictureBox4
            '
            resources.ApplyResources(Me.PictureBox4, "PictureBox4")
            Me.PictureBox4.BackColor = System.Drawing.Color.White
            Me.PictureBox4.Image = Global.Aegis.My.Resources.Resources.rotation_convention_down
            Me.PictureBox4.Name = "PictureBox4"
            Me.PictureBox4.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox4, resources.GetString("PictureBox4.ToolTip"))
            '
            'PictureBox5
            '
            resources.ApplyResources(Me.PictureBox5, "PictureBox5")
            Me.PictureBox5.BackColor = System.Drawing.Color.White
            Me.PictureBox5.Image = Global.Aegis.My.Resources.Resources.rotation_convention_up
            Me.PictureBox5.Name = "PictureBox5"
            Me.PictureBox5.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox5, resources.GetString("PictureBox5.ToolTip"))
            '
            'TabPage10
            '
            resources.ApplyResources(Me.TabPage10, "TabPage10")
            Me.TabPage10.Controls.Add(Me.PanelEx8)
            Me.TabPage10.Name = "TabPage10"
            Me.ToolTip1.SetToolTip(Me.TabPage10, resources.GetString("TabPage10.ToolTip"))
            Me.TabPage10.UseVisualStyleBackColor = True
            '
            'PanelEx8
            '
            resources.ApplyResources(Me.PanelEx8, "PanelEx8")
            Me.PanelEx8.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
            Me.ToolTip1.SetToolTip(Me.PanelEx8, resources.GetString("PanelEx8.ToolTip"))
            '
            'RodCarouselCapacityTextbox
            '
            resources.ApplyResources(Me.RodCarouselCapacityTextbox, "RodCarouselCapacityTextbox")
            Me.RodCarouselCapacityTextbox.IntegerValue = 0
            Me.RodCarouselCapacityTextbox.KeyPressEventHandler = Nothing
            Me.RodCarouselCapacityTextbox.MaximumValue = 2147483647
            Me.RodCarouselCapacityTextbox.MinimumValue = -2147483648
            Me.RodCarouselCapacityTextbox.Name = "RodCarouselCapacityTextbox"
            Me.RodCarouselCapacityTextbox.PasteEventHandler = Nothing
            Me.ToolTip1.SetToolTip(Me.RodCarouselCapacityTextbox, resources.GetString("RodCarouselCapacityTextbox.ToolTip"))
            Me.RodCarouselCapacityTextbox.ValidatingEventHandler = Nothing
            '
            'GroupBox1
            '
            resources.ApplyResources(Me.GroupBox1, "GroupBox1")
            Me.GroupBox1.Controls.Add(Me.RemoveSelectedBitDiameterButton)
            Me.GroupBox1.Controls.Add(Me.AddBitDiameterButton)
            Me.GroupBox1.Controls.Add(Me.BitDiameterGridControl)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.TabStop = False
            Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
            '
            'BitDiameterGridControl
            '
            resources.ApplyResources(Me.BitDiameterGridControl, "BitDiameterGridControl")
            Me.BitDiameterGridControl.AllowEdit = True
            Me.BitDiameterGridControl.AllowMultipleSelection = True
            Me.BitDiameterGridControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.BitDiameterGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
            Me.BitDiameterGridControl.ContextMenuStrip = Me.DiametersContextMenuStrip
            Me.BitDiameterGridControl.DataSource = Nothing
            Me.BitDiameterGridControl.DefaultRowHeight = 0
            Me.BitDiameterGridControl.DisplayBaseUnits = False
            Me.BitDiameterGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.None
            Me.BitDiameterGridControl.GridTitle = Nothing
            Me.BitDiameterGridControl.HScrollOffset = 0
            Me.BitDiameterGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
            Me.BitDiameterGridControl.Name = "BitDiameterGridControl"
            Me.BitDiameterGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
            Me.BitDiameterGridControl.ShowCheckBoxes = False
            Me.BitDiameterGridControl.ShowColumnHeaders = True
            Me.BitDiameterGridControl.ShowRowHeaders = False
            Me.ToolTip1.SetToolTip(Me.BitDiameterGridControl, resources.GetString("BitDiameterGridControl.ToolTip"))
            Me.BitDiameterGridControl.VScrollOffset = 0
            '
            'RodLengthTextbox
            '
            resources.ApplyResources(Me.RodLengthTextbox, "RodLengthTextbox")
            Me.RodLengthTextbox.DefaultUnit = "mm"
            Me.RodLengthTextbox.DisplayBaseUnits = True
            Me.RodLengthTextbox.IsEditable = True
            MinMaxComparer14.MaximumValue = 1.7976931348623157E+308R
            MinMaxComparer14.MinimumValue = -1.7976931348623157E+308R
            Me.RodLengthTextbox.MinMaxCompare = MinMaxComparer14
            Me.RodLengthTextbox.Name = "RodLengthTextbox"
            Me.RodLengthTextbox.NumericTextBoxWidth = 55
            Me.RodLengthTextbox.RoundingProvider = Nothing
            Me.RodLengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RodLengthTextbox.TextboxEnabled = True
            Me.ToolTip1.SetToolTip(Me.RodLengthTextbox, resources.GetString("RodLengthTextbox.ToolTip"))
            Me.RodLengthTextbox.Units = Nothing
            Me.RodLengthTextbox.Value = 0R
            '
            'Label22
            '
            resources.ApplyResources(Me.Label22, "Label22")
            '
            '
            '
            Me.Label22.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label22.Name = "Label22"
            Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
            '
            'PictureBox6
            '
            resources.ApplyResources(Me.PictureBox6, "PictureBox6")
            Me.PictureBox6.BackColor = System.Drawing.Color.White
            Me.PictureBox6.Image = Global.Aegis.My.Resources.Resources.drill_bit
            Me.PictureBox6.Name = "PictureBox6"
            Me.PictureBox6.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox6, resources.GetString("PictureBox6.ToolTip"))
            '
            'PictureBox7
            '
            resources.ApplyResources(Me.PictureBox7, "PictureBox7")
            Me.PictureBox7.BackColor = System.Drawing.Color.White
            Me.PictureBox7.Image = Global.Aegis.My.Resources.Resources.drill_rod_length
            Me.PictureBox7.Name = "PictureBox7"
            Me.PictureBox7.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox7, resources.GetString("PictureBox7.ToolTip"))
            '
            'Label21
            '
            resources.ApplyResources(Me.Label21, "Label21")
            '
            '
            '
            Me.Label21.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.Label21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label21.Name = "Label21"
            Me.ToolTip1.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
            '
            'TabPage11
            '
            resources.ApplyResources(Me.TabPage11, "TabPage11")
            Me.TabPage11.Controls.Add(Me.PanelEx9)
            Me.TabPage11.Name = "TabPage11"
            Me.ToolTip1.SetToolTip(Me.TabPage11, resources.GetString("TabPage11.ToolTip"))
            Me.TabPage11.UseVisualStyleBackColor = True
            '
            'PanelEx9
            '
            resources.ApplyResources(Me.PanelEx9, "PanelEx9")
            Me.PanelEx9.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
            Me.ToolTip1.SetToolTip(Me.PanelEx9, resources.GetString("PanelEx9.ToolTip"))
            '
            'RingCoordinateSystemControl1
            '
            resources.ApplyResources(Me.RingCoordinateSystemControl1, "RingCoordinateSystemControl1")
            Me.RingCoordinateSystemControl1.BackColor = System.Drawing.Color.Transparent
            Me.RingCoordinateSystemControl1.Name = "RingCoordinateSystemControl1"
            Me.RingCoordinateSystemControl1.SelectedTransformation = 1
            Me.ToolTip1.SetToolTip(Me.RingCoordinateSystemControl1, resources.GetString("RingCoordinateSystemControl1.ToolTip"))
            '
            'PictureBox9
            '
            resources.ApplyResources(Me.PictureBox9, "PictureBox9")
            Me.PictureBox9.Image = Global.Aegis.My.Resources.Resources.IREDES_Logo
            Me.PictureBox9.Name = "PictureBox9"
            Me.PictureBox9.TabStop = False
            Me.ToolTip1.SetToolTip(Me.PictureBox9, resources.GetString("PictureBox9.ToolTip"))
            '
            'DialogGradientPanel
            '
            resources.ApplyResources(Me.DialogGradientPanel, "DialogGradientPanel")
            Me.DialogGradientPanel.Controls.Add(Me.Cancel_Button)
            Me.DialogGradientPanel.Controls.Add(Me.OkButton)
            Me.DialogGradientPanel.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.DialogGradientPanel.GradientAngle = 90.0!
            Me.DialogGradientPanel.Name = "DialogGradientPanel"
            Me.DialogGradientPanel.StartColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.ToolTip1.SetToolTip(Me.DialogGradientPanel, resources.GetString("DialogGradientPanel.ToolTip"))
            '
            'DrillForm2
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.PanelEx1)
            Me.Controls.Add(Me.DialogGradientPanel)
            Me.Name = "DrillForm2"
            Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
            Me.DiametersContextMenuStrip.ResumeLayout(False)
            Me.PanelEx1.ResumeLayout(False)
            Me.GroupPanel1.ResumeLayout(False)
            Me.GroupPanel1.PerformLayout()
            Me.TabControl1.ResumeLayout(False)
            Me.TabPage6.ResumeLayout(False)
            Me.PanelEx2.ResumeLayout(False)
            Me.PanelEx2.PerformLayout()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TabPage7.ResumeLayout(False)
            Me.PanelEx3.ResumeLayout(False)
            Me.PanelEx3.PerformLayout()
            CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TabPage1.ResumeLayout(False)
            Me.PanelEx5.ResumeLayout(False)
            CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
            Me.FixedPivotsGroupbox.ResumeLayout(False)
            Me.TabPage8.ResumeLayout(False)
            Me.PanelEx4.ResumeLayout(False)
            Me.PanelEx4.PerformLayout()
            CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TabPage9.ResumeLayout(False)
            Me.PanelEx6.ResumeLayout(False)
            Me.PanelEx6.PerformLayout()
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
            Me.DialogGradientPanel.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub
    End Class
End Namespace
