Namespace UI
    Partial Class IREDESOutput
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IREDESOutput))
            Me.TableLayoutPanel1 = New CalteNor.Components.GradientTableLayoutPanel(Me.components)
            Me.OutputPreviewGridControl = New Stroma.Grid.GridControl()
            Me.RingTreeView = New System.Windows.Forms.TreeView()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.Cancel_Button = New System.Windows.Forms.Button()
            Me.OKButton = New System.Windows.Forms.Button()
            Me.GroupBox3 = New System.Windows.Forms.GroupBox()
            Me.RingCoordinateSystemGroupbox = New System.Windows.Forms.GroupBox()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.YZRRadioButton = New System.Windows.Forms.RadioButton()
            Me.YXRRadioButton = New System.Windows.Forms.RadioButton()
            Me.ZXRRadioButton = New System.Windows.Forms.RadioButton()
            Me.ZYRRadioButton = New System.Windows.Forms.RadioButton()
            Me.XZRRadioButton = New System.Windows.Forms.RadioButton()
            Me.XYRRadioButton = New System.Windows.Forms.RadioButton()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.ZminusXLRadioButton = New System.Windows.Forms.RadioButton()
            Me.YZLRadioButton = New System.Windows.Forms.RadioButton()
            Me.YXLRadioButton = New System.Windows.Forms.RadioButton()
            Me.ZXLRadioButton = New System.Windows.Forms.RadioButton()
            Me.ZYLRadioButton = New System.Windows.Forms.RadioButton()
            Me.XZLRadioButton = New System.Windows.Forms.RadioButton()
            Me.XYLRadioButton = New System.Windows.Forms.RadioButton()
            Me.CSPictureBox = New System.Windows.Forms.PictureBox()
            Me.DrillDataGridControl = New Stroma.Grid.GridControl()
            Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
            Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
            Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
            Me.txtStope = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.txtDrift = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.txtSite = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.txtLevel = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.txtArea = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.chkIncludeSiteOptionData = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.chkIncludeTunnelProfile = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.SuperTabItem3 = New DevComponents.DotNetBar.SuperTabItem()
            Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
            Me.cmbHoleLineStart = New CalteNor.EnumerationComboBox()
            Me.lblHoleStart = New DevComponents.DotNetBar.LabelX()
            Me.ckbIncludeSurveyed = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.SeparateSlotsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.TransformCoordinatesCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.ConvertToImperialCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.ReferenceLineOriginRadioButton = New System.Windows.Forms.RadioButton()
            Me.DrillPivotOriginRadioButton = New System.Windows.Forms.RadioButton()
            Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
            Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
            Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
            Me.BackSightLabelTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.NAVGradeLabelTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.FrontSiteLabelTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.NAVRefLabelTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
            Me.NAVHoleDiameterTextbox = New DevComponents.Editors.DoubleInput()
            Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
            Me.NAVHolesOriginLabel = New DevComponents.DotNetBar.LabelX()
            Me.NAVHolesOriginDropdown = New DevComponents.DotNetBar.Controls.ComboBoxEx()
            Me.ComboItem2 = New DevComponents.Editors.ComboItem()
            Me.ComboItem1 = New DevComponents.Editors.ComboItem()
            Me.IncludeNAVHolesCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
            Me.SuperTabItem2 = New DevComponents.DotNetBar.SuperTabItem()
            Me.GroupBox2 = New System.Windows.Forms.GroupBox()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.PrefixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
            Me.SuffixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
            Me.Label3 = New System.Windows.Forms.Label()
            Me.OutputFolderTextBox = New System.Windows.Forms.TextBox()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.BrowseForFolderButton = New System.Windows.Forms.Button()
            Me.TableLayoutPanel1.SuspendLayout()
            Me.Panel1.SuspendLayout()
            Me.GroupBox3.SuspendLayout()
            Me.RingCoordinateSystemGroupbox.SuspendLayout()
            CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuperTabControl1.SuspendLayout()
            Me.SuperTabControlPanel3.SuspendLayout()
            Me.SuperTabControlPanel1.SuspendLayout()
            Me.SuperTabControlPanel2.SuspendLayout()
            Me.GroupPanel1.SuspendLayout()
            CType(Me.NAVHoleDiameterTextbox, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GroupBox2.SuspendLayout()
            Me.SuspendLayout()
            '
            'TableLayoutPanel1
            '
            resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
            Me.TableLayoutPanel1.Controls.Add(Me.OutputPreviewGridControl, 1, 0)
            Me.TableLayoutPanel1.Controls.Add(Me.RingTreeView, 0, 0)
            Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 4)
            Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 2)
            Me.TableLayoutPanel1.Controls.Add(Me.SuperTabControl1, 0, 3)
            Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 1)
            Me.TableLayoutPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.TableLayoutPanel1.GradientAngle = 90.0!
            Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
            Me.TableLayoutPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
            '
            'OutputPreviewGridControl
            '
            Me.OutputPreviewGridControl.AllowEdit = True
            Me.OutputPreviewGridControl.AllowMultipleSelection = True
            Me.OutputPreviewGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
            Me.OutputPreviewGridControl.DataSource = Nothing
            Me.OutputPreviewGridControl.DefaultRowHeight = 0
            Me.OutputPreviewGridControl.DisplayBaseUnits = False
            resources.ApplyResources(Me.OutputPreviewGridControl, "OutputPreviewGridControl")
            Me.OutputPreviewGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
            Me.OutputPreviewGridControl.GridTitle = Nothing
            Me.OutputPreviewGridControl.HScrollOffset = 0
            Me.OutputPreviewGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
            Me.OutputPreviewGridControl.Name = "OutputPreviewGridControl"
            Me.OutputPreviewGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
            Me.OutputPreviewGridControl.ShowCheckBoxes = False
            Me.OutputPreviewGridControl.ShowColumnHeaders = True
            Me.OutputPreviewGridControl.ShowRowHeaders = False
            Me.OutputPreviewGridControl.VScrollOffset = 0
            '
            'RingTreeView
            '
            resources.ApplyResources(Me.RingTreeView, "RingTreeView")
            Me.RingTreeView.Name = "RingTreeView"
            Me.TableLayoutPanel1.SetRowSpan(Me.RingTreeView, 2)
            '
            'Panel1
            '
            Me.Panel1.BackColor = System.Drawing.Color.Transparent
            Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 2)
            Me.Panel1.Controls.Add(Me.Cancel_Button)
            Me.Panel1.Controls.Add(Me.OKButton)
            resources.ApplyResources(Me.Panel1, "Panel1")
            Me.Panel1.Name = "Panel1"
            '
            'Cancel_Button
            '
            resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
            Me.Cancel_Button.Name = "Cancel_Button"
            Me.Cancel_Button.UseVisualStyleBackColor = True
            '
            'OKButton
            '
            resources.ApplyResources(Me.OKButton, "OKButton")
            Me.OKButton.Name = "OKButton"
            Me.OKButton.UseVisualStyleBackColor = True
            '
            'GroupBox3
            '
            Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
            Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox3, 2)
            Me.GroupBox3.Controls.Add(Me.RingCoordinateSystemGroupbox)
            Me.GroupBox3.Controls.Add(Me.DrillDataGridControl)
            resources.ApplyResources(Me.GroupBox3, "GroupBox3")
            Me.GroupBox3.Name = "GroupBox3"
            Me.GroupBox3.TabStop = False
            '
            'RingCoordinateSystemGroupbox
            '
            resources.ApplyResources(Me.RingCoordinateSystemGroupbox, "RingCoordinateSystemGroupbox")
            Me.RingCoordinateSystemGroupbox.BackColor = System.Drawing.Color.Transparent
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.Label7)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YZRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YXRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZXRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZYRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XZRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XYRRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.Label6)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZminusXLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YZLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.YXLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZXLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.ZYLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XZLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.XYLRadioButton)
            Me.RingCoordinateSystemGroupbox.Controls.Add(Me.CSPictureBox)
            Me.RingCoordinateSystemGroupbox.Name = "RingCoordinateSystemGroupbox"
            Me.RingCoordinateSystemGroupbox.TabStop = False
            '
            'Label7
            '
            resources.ApplyResources(Me.Label7, "Label7")
            Me.Label7.Name = "Label7"
            '
            'YZRRadioButton
            '
            resources.ApplyResources(Me.YZRRadioButton, "YZRRadioButton")
            Me.YZRRadioButton.Name = "YZRRadioButton"
            Me.YZRRadioButton.UseVisualStyleBackColor = True
            '
            'YXRRadioButton
            '
            resources.ApplyResources(Me.YXRRadioButton, "YXRRadioButton")
            Me.YXRRadioButton.Name = "YXRRadioButton"
            Me.YXRRadioButton.UseVisualStyleBackColor = True
            '
            'ZXRRadioButton
            '
            resources.ApplyResources(Me.ZXRRadioButton, "ZXRRadioButton")
            Me.ZXRRadioButton.Name = "ZXRRadioButton"
            Me.ZXRRadioButton.UseVisualStyleBackColor = True
            '
            'ZYRRadioButton
            '
            resources.ApplyResources(Me.ZYRRadioButton, "ZYRRadioButton")
            Me.ZYRRadioButton.Name = "ZYRRadioButton"
            Me.ZYRRadioButton.UseVisualStyleBackColor = True
            '
            'XZRRadioButton
            '
            resources.ApplyResources(Me.XZRRadioButton, "XZRRadioButton")
            Me.XZRRadioButton.Checked = True
            Me.XZRRadioButton.Name = "XZRRadioButton"
            Me.XZRRadioButton.TabStop = True
            Me.XZRRadioButton.UseVisualStyleBackColor = True
            '
            'XYRRadioButton
            '
            resources.ApplyResources(Me.XYRRadioButton, "XYRRadioButton")
            Me.XYRRadioButton.Name = "XYRRadioButton"
            Me.XYRRadioButton.UseVisualStyleBackColor = True
            '
            'Label6
            '
            resources.ApplyResources(Me.Label6, "Label6")
            Me.Label6.Name = "Label6"
            '
            'ZminusXLRadioButton
            '
            resources.ApplyResources(Me.ZminusXLRadioButton, "ZminusXLRadioButton")
            Me.ZminusXLRadioButton.Name = "ZminusXLRadioButton"
            Me.ZminusXLRadioButton.UseVisualStyleBackColor = True
            '
            'YZLRadioButton
            '
            resources.ApplyResources(Me.YZLRadioButton, "YZLRadioButton")
            Me.YZLRadioButton.Name = "YZLRadioButton"
            Me.YZLRadioButton.UseVisualStyleBackColor = True
            '
            'YXLRadioButton
            '
            resources.ApplyResources(Me.YXLRadioButton, "YXLRadioButton")
            Me.YXLRadioButton.Name = "YXLRadioButton"
            Me.YXLRadioButton.UseVisualStyleBackColor = True
            '
            'ZXLRadioButton
            '
            resources.ApplyResources(Me.ZXLRadioButton, "ZXLRadioButton")
            Me.ZXLRadioButton.Name = "ZXLRadioButton"
            Me.ZXLRadioButton.UseVisualStyleBackColor = True
            '
            'ZYLRadioButton
            '
            resources.ApplyResources(Me.ZYLRadioButton, "ZYLRadioButton")
            Me.ZYLRadioButton.Name = "ZYLRadioButton"
            Me.ZYLRadioButton.UseVisualStyleBackColor = True
            '
            'XZLRadioButton
            '
            resources.ApplyResources(Me.XZLRadioButton, "XZLRadioButton")
            Me.XZLRadioButton.Name = "XZLRadioButton"
            Me.XZLRadioButton.UseVisualStyleBackColor = True
            '
            'XYLRadioButton
            '
            resources.ApplyResources(Me.XYLRadioButton, "XYLRadioButton")
            Me.XYLRadioButton.Name = "XYLRadioButton"
            Me.XYLRadioButton.UseVisualStyleBackColor = True
            '
            'CSPictureBox
            '
            resources.ApplyResources(Me.CSPictureBox, "CSPictureBox")
            Me.CSPictureBox.Name = "CSPictureBox"
            Me.CSPictureBox.TabStop = False
            '
            'DrillDataGridControl
            '
            Me.DrillDataGridControl.AllowEdit = True
            Me.DrillDataGridControl.AllowMultipleSelection = True
            resources.ApplyResources(Me.DrillDataGridControl, "DrillDataGridControl")
            Me.DrillDataGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
            Me.DrillDataGridControl.DataSource = Nothing
            Me.DrillDataGridControl.DefaultRowHeight = 0
            Me.DrillDataGridControl.DisplayBaseUnits = False
            Me.DrillDataGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.Both
            Me.DrillDataGridControl.GridTitle = Nothing
            Me.DrillDataGridControl.HScrollOffset = 0
            Me.DrillDataGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
            Me.DrillDataGridControl.Name = "DrillDataGridControl"
            Me.DrillDataGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
            Me.DrillDataGridControl.ShowCheckBoxes = False
            Me.DrillDataGridControl.ShowColumnHeaders = True
            Me.DrillDataGridControl.ShowRowHeaders = False
            Me.DrillDataGridControl.VScrollOffset = 0
            '
            'SuperTabControl1
            '
            resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
            Me.TableLayoutPanel1.SetColumnSpan(Me.SuperTabControl1, 2)
            '
            '
            '
            '
            '
            '
            Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
            '
            '
            '
            Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
            Me.SuperTabControl1.ControlBox.Name = ""
            Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
            Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
            Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel3)
            Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
            Me.SuperTabControl1.Name = "SuperTabControl1"
            Me.SuperTabControl1.ReorderTabsEnabled = True
            Me.SuperTabControl1.SelectedTabIndex = 0
            Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItem1, Me.SuperTabItem2, Me.SuperTabItem3})
            '
            'SuperTabControlPanel3
            '
            Me.SuperTabControlPanel3.Controls.Add(Me.LabelX11)
            Me.SuperTabControlPanel3.Controls.Add(Me.LabelX10)
            Me.SuperTabControlPanel3.Controls.Add(Me.LabelX9)
            Me.SuperTabControlPanel3.Controls.Add(Me.LabelX8)
            Me.SuperTabControlPanel3.Controls.Add(Me.LabelX7)
            Me.SuperTabControlPanel3.Controls.Add(Me.txtStope)
            Me.SuperTabControlPanel3.Controls.Add(Me.txtDrift)
            Me.SuperTabControlPanel3.Controls.Add(Me.txtSite)
            Me.SuperTabControlPanel3.Controls.Add(Me.txtLevel)
            Me.SuperTabControlPanel3.Controls.Add(Me.txtArea)
            Me.SuperTabControlPanel3.Controls.Add(Me.chkIncludeSiteOptionData)
            Me.SuperTabControlPanel3.Controls.Add(Me.chkIncludeTunnelProfile)
            resources.ApplyResources(Me.SuperTabControlPanel3, "SuperTabControlPanel3")
            Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
            Me.SuperTabControlPanel3.TabItem = Me.SuperTabItem3
            '
            'LabelX11
            '
            resources.ApplyResources(Me.LabelX11, "LabelX11")
            Me.LabelX11.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX11.Name = "LabelX11"
            '
            'LabelX10
            '
            resources.ApplyResources(Me.LabelX10, "LabelX10")
            Me.LabelX10.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX10.Name = "LabelX10"
            '
            'LabelX9
            '
            resources.ApplyResources(Me.LabelX9, "LabelX9")
            Me.LabelX9.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX9.Name = "LabelX9"
            '
            'LabelX8
            '
            resources.ApplyResources(Me.LabelX8, "LabelX8")
            Me.LabelX8.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX8.Name = "LabelX8"
            '
            'LabelX7
            '
            resources.ApplyResources(Me.LabelX7, "LabelX7")
            Me.LabelX7.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX7.Name = "LabelX7"
            '
            'txtStope
            '
            '
            '
            '
            Me.txtStope.Border.Class = "TextBoxBorder"
            Me.txtStope.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txtStope, "txtStope")
            Me.txtStope.Name = "txtStope"
            Me.txtStope.PreventEnterBeep = True
            '
            'txtDrift
            '
            '
            '
            '
            Me.txtDrift.Border.Class = "TextBoxBorder"
            Me.txtDrift.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txtDrift, "txtDrift")
            Me.txtDrift.Name = "txtDrift"
            Me.txtDrift.PreventEnterBeep = True
            '
            'txtSite
            '
            '
            '
            '
            Me.txtSite.Border.Class = "TextBoxBorder"
            Me.txtSite.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txtSite, "txtSite")
            Me.txtSite.Name = "txtSite"
            Me.txtSite.PreventEnterBeep = True
            '
            'txtLevel
            '
            '
            '
            '
            Me.txtLevel.Border.Class = "TextBoxBorder"
            Me.txtLevel.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txtLevel, "txtLevel")
            Me.txtLevel.Name = "txtLevel"
            Me.txtLevel.PreventEnterBeep = True
            '
            'txtArea
            '
            '
            '
            '
            Me.txtArea.Border.Class = "TextBoxBorder"
            Me.txtArea.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            resources.ApplyResources(Me.txtArea, "txtArea")
            Me.txtArea.Name = "txtArea"
            Me.txtArea.PreventEnterBeep = True
            '
            'chkIncludeSiteOptionData
            '
            resources.ApplyResources(Me.chkIncludeSiteOptionData, "chkIncludeSiteOptionData")
            Me.chkIncludeSiteOptionData.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.chkIncludeSiteOptionData.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.chkIncludeSiteOptionData.Name = "chkIncludeSiteOptionData"
            Me.chkIncludeSiteOptionData.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'chkIncludeTunnelProfile
            '
            resources.ApplyResources(Me.chkIncludeTunnelProfile, "chkIncludeTunnelProfile")
            Me.chkIncludeTunnelProfile.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.chkIncludeTunnelProfile.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.chkIncludeTunnelProfile.Name = "chkIncludeTunnelProfile"
            Me.chkIncludeTunnelProfile.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'SuperTabItem3
            '
            Me.SuperTabItem3.AttachedControl = Me.SuperTabControlPanel3
            Me.SuperTabItem3.GlobalItem = False
            Me.SuperTabItem3.Name = "SuperTabItem3"
            resources.ApplyResources(Me.SuperTabItem3, "SuperTabItem3")
            '
            'SuperTabControlPanel1
            '
            Me.SuperTabControlPanel1.Controls.Add(Me.cmbHoleLineStart)
            Me.SuperTabControlPanel1.Controls.Add(Me.lblHoleStart)
            Me.SuperTabControlPanel1.Controls.Add(Me.ckbIncludeSurveyed)
            Me.SuperTabControlPanel1.Controls.Add(Me.SeparateSlotsCheckBox)
            Me.SuperTabControlPanel1.Controls.Add(Me.TransformCoordinatesCheckBox)
            Me.SuperTabControlPanel1.Controls.Add(Me.ConvertToImperialCheckBox)
            Me.SuperTabControlPanel1.Controls.Add(Me.ReferenceLineOriginRadioButton)
            Me.SuperTabControlPanel1.Controls.Add(Me.DrillPivotOriginRadioButton)
            resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
            Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
            Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem1
            '
            'cmbHoleLineStart
            '
            Me.cmbHoleLineStart.DisplayMember = "Text"
            Me.cmbHoleLineStart.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.cmbHoleLineStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbHoleLineStart.ExcludedEnums = Nothing
            Me.cmbHoleLineStart.FormattingEnabled = True
            resources.ApplyResources(Me.cmbHoleLineStart, "cmbHoleLineStart")
            Me.cmbHoleLineStart.Name = "cmbHoleLineStart"
            Me.cmbHoleLineStart.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'lblHoleStart
            '
            resources.ApplyResources(Me.lblHoleStart, "lblHoleStart")
            Me.lblHoleStart.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.lblHoleStart.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.lblHoleStart.Name = "lblHoleStart"
            '
            'ckbIncludeSurveyed
            '
            resources.ApplyResources(Me.ckbIncludeSurveyed, "ckbIncludeSurveyed")
            Me.ckbIncludeSurveyed.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.ckbIncludeSurveyed.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.ckbIncludeSurveyed.Name = "ckbIncludeSurveyed"
            Me.ckbIncludeSurveyed.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'SeparateSlotsCheckBox
            '
            resources.ApplyResources(Me.SeparateSlotsCheckBox, "SeparateSlotsCheckBox")
            Me.SeparateSlotsCheckBox.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.SeparateSlotsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.SeparateSlotsCheckBox.Name = "SeparateSlotsCheckBox"
            Me.SeparateSlotsCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'TransformCoordinatesCheckBox
            '
            resources.ApplyResources(Me.TransformCoordinatesCheckBox, "TransformCoordinatesCheckBox")
            Me.TransformCoordinatesCheckBox.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.TransformCoordinatesCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.TransformCoordinatesCheckBox.Name = "TransformCoordinatesCheckBox"
            Me.TransformCoordinatesCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'ConvertToImperialCheckBox
            '
            resources.ApplyResources(Me.ConvertToImperialCheckBox, "ConvertToImperialCheckBox")
            Me.ConvertToImperialCheckBox.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.ConvertToImperialCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.ConvertToImperialCheckBox.Name = "ConvertToImperialCheckBox"
            Me.ConvertToImperialCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'ReferenceLineOriginRadioButton
            '
            resources.ApplyResources(Me.ReferenceLineOriginRadioButton, "ReferenceLineOriginRadioButton")
            Me.ReferenceLineOriginRadioButton.BackColor = System.Drawing.Color.Transparent
            Me.ReferenceLineOriginRadioButton.Name = "ReferenceLineOriginRadioButton"
            Me.ReferenceLineOriginRadioButton.TabStop = True
            Me.ReferenceLineOriginRadioButton.UseVisualStyleBackColor = False
            '
            'DrillPivotOriginRadioButton
            '
            resources.ApplyResources(Me.DrillPivotOriginRadioButton, "DrillPivotOriginRadioButton")
            Me.DrillPivotOriginRadioButton.BackColor = System.Drawing.Color.Transparent
            Me.DrillPivotOriginRadioButton.Name = "DrillPivotOriginRadioButton"
            Me.DrillPivotOriginRadioButton.TabStop = True
            Me.DrillPivotOriginRadioButton.UseVisualStyleBackColor = False
            '
            'SuperTabItem1
            '
            Me.SuperTabItem1.AttachedControl = Me.SuperTabControlPanel1
            Me.SuperTabItem1.GlobalItem = False
            Me.SuperTabItem1.Name = "SuperTabItem1"
            resources.ApplyResources(Me.SuperTabItem1, "SuperTabItem1")
            '
            'SuperTabControlPanel2
            '
            Me.SuperTabControlPanel2.Controls.Add(Me.GroupPanel1)
            Me.SuperTabControlPanel2.Controls.Add(Me.NAVHoleDiameterTextbox)
            Me.SuperTabControlPanel2.Controls.Add(Me.LabelX1)
            Me.SuperTabControlPanel2.Controls.Add(Me.NAVHolesOriginLabel)
            Me.SuperTabControlPanel2.Controls.Add(Me.NAVHolesOriginDropdown)
            Me.SuperTabControlPanel2.Controls.Add(Me.IncludeNAVHolesCheckbox)
            resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
            Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
            Me.SuperTabControlPanel2.TabItem = Me.SuperTabItem2
            '
            'GroupPanel1
            '
            resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
            Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
            Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
            Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.GroupPanel1.Controls.Add(Me.LabelX5)
            Me.GroupPanel1.Controls.Add(Me.LabelX4)
            Me.GroupPanel1.Controls.Add(Me.LabelX3)
            Me.GroupPanel1.Controls.Add(Me.LabelX2)
            Me.GroupPanel1.Controls.Add(Me.BackSightLabelTextbox)
            Me.GroupPanel1.Controls.Add(Me.NAVGradeLabelTextbox)
            Me.GroupPanel1.Controls.Add(Me.FrontSiteLabelTextbox)
            Me.GroupPanel1.Controls.Add(Me.NAVRefLabelTextbox)
            Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
            Me.GroupPanel1.Name = "GroupPanel1"
            '
            '
            '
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
            Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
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
            '
            'LabelX5
            '
            resources.ApplyResources(Me.LabelX5, "LabelX5")
            Me.LabelX5.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX5.Name = "LabelX5"
            '
            'LabelX4
            '
            resources.ApplyResources(Me.LabelX4, "LabelX4")
            Me.LabelX4.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX4.Name = "LabelX4"
            '
            'LabelX3
            '
            resources.ApplyResources(Me.LabelX3, "LabelX3")
            Me.LabelX3.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX3.Name = "LabelX3"
            '
            'LabelX2
            '
            resources.ApplyResources(Me.LabelX2, "LabelX2")
            Me.LabelX2.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX2.Name = "LabelX2"
            '
            'BackSightLabelTextbox
            '
            resources.ApplyResources(Me.BackSightLabelTextbox, "BackSightLabelTextbox")
            '
            '
            '
            Me.BackSightLabelTextbox.Border.Class = "TextBoxBorder"
            Me.BackSightLabelTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.BackSightLabelTextbox.Name = "BackSightLabelTextbox"
            Me.BackSightLabelTextbox.PreventEnterBeep = True
            '
            'NAVGradeLabelTextbox
            '
            resources.ApplyResources(Me.NAVGradeLabelTextbox, "NAVGradeLabelTextbox")
            '
            '
            '
            Me.NAVGradeLabelTextbox.Border.Class = "TextBoxBorder"
            Me.NAVGradeLabelTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.NAVGradeLabelTextbox.Name = "NAVGradeLabelTextbox"
            Me.NAVGradeLabelTextbox.PreventEnterBeep = True
            '
            'FrontSiteLabelTextbox
            '
            resources.ApplyResources(Me.FrontSiteLabelTextbox, "FrontSiteLabelTextbox")
            '
            '
            '
            Me.FrontSiteLabelTextbox.Border.Class = "TextBoxBorder"
            Me.FrontSiteLabelTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.FrontSiteLabelTextbox.Name = "FrontSiteLabelTextbox"
            Me.FrontSiteLabelTextbox.PreventEnterBeep = True
            '
            'NAVRefLabelTextbox
            '
            resources.ApplyResources(Me.NAVRefLabelTextbox, "NAVRefLabelTextbox")
            '
            '
            '
            Me.NAVRefLabelTextbox.Border.Class = "TextBoxBorder"
            Me.NAVRefLabelTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.NAVRefLabelTextbox.Name = "NAVRefLabelTextbox"
            Me.NAVRefLabelTextbox.PreventEnterBeep = True
            '
            'NAVHoleDiameterTextbox
            '
            '
            '
            '
            Me.NAVHoleDiameterTextbox.BackgroundStyle.Class = "DateTimeInputBackground"
            Me.NAVHoleDiameterTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.NAVHoleDiameterTextbox.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
            Me.NAVHoleDiameterTextbox.Increment = 1.0R
            resources.ApplyResources(Me.NAVHoleDiameterTextbox, "NAVHoleDiameterTextbox")
            Me.NAVHoleDiameterTextbox.MaxValue = 10000.0R
            Me.NAVHoleDiameterTextbox.MinValue = 0R
            Me.NAVHoleDiameterTextbox.Name = "NAVHoleDiameterTextbox"
            Me.NAVHoleDiameterTextbox.ShowUpDown = True
            '
            'LabelX1
            '
            resources.ApplyResources(Me.LabelX1, "LabelX1")
            Me.LabelX1.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX1.Name = "LabelX1"
            '
            'NAVHolesOriginLabel
            '
            resources.ApplyResources(Me.NAVHolesOriginLabel, "NAVHolesOriginLabel")
            Me.NAVHolesOriginLabel.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.NAVHolesOriginLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.NAVHolesOriginLabel.Name = "NAVHolesOriginLabel"
            '
            'NAVHolesOriginDropdown
            '
            resources.ApplyResources(Me.NAVHolesOriginDropdown, "NAVHolesOriginDropdown")
            Me.NAVHolesOriginDropdown.DisplayMember = "Text"
            Me.NAVHolesOriginDropdown.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.NAVHolesOriginDropdown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.NAVHolesOriginDropdown.FormattingEnabled = True
            Me.NAVHolesOriginDropdown.Items.AddRange(New Object() {Me.ComboItem2, Me.ComboItem1})
            Me.NAVHolesOriginDropdown.Name = "NAVHolesOriginDropdown"
            Me.NAVHolesOriginDropdown.Sorted = True
            Me.NAVHolesOriginDropdown.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'ComboItem2
            '
            resources.ApplyResources(Me.ComboItem2, "ComboItem2")
            '
            'ComboItem1
            '
            resources.ApplyResources(Me.ComboItem1, "ComboItem1")
            '
            'IncludeNAVHolesCheckbox
            '
            resources.ApplyResources(Me.IncludeNAVHolesCheckbox, "IncludeNAVHolesCheckbox")
            Me.IncludeNAVHolesCheckbox.BackColor = System.Drawing.Color.Transparent
            '
            '
            '
            Me.IncludeNAVHolesCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.IncludeNAVHolesCheckbox.Name = "IncludeNAVHolesCheckbox"
            Me.IncludeNAVHolesCheckbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            '
            'SuperTabItem2
            '
            Me.SuperTabItem2.AttachedControl = Me.SuperTabControlPanel2
            Me.SuperTabItem2.GlobalItem = False
            Me.SuperTabItem2.Name = "SuperTabItem2"
            resources.ApplyResources(Me.SuperTabItem2, "SuperTabItem2")
            '
            'GroupBox2
            '
            resources.ApplyResources(Me.GroupBox2, "GroupBox2")
            Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
            Me.GroupBox2.Controls.Add(Me.Label1)
            Me.GroupBox2.Controls.Add(Me.PrefixTextBox)
            Me.GroupBox2.Controls.Add(Me.SuffixTextBox)
            Me.GroupBox2.Controls.Add(Me.Label3)
            Me.GroupBox2.Controls.Add(Me.OutputFolderTextBox)
            Me.GroupBox2.Controls.Add(Me.Label2)
            Me.GroupBox2.Controls.Add(Me.BrowseForFolderButton)
            Me.GroupBox2.Name = "GroupBox2"
            Me.GroupBox2.TabStop = False
            '
            'Label1
            '
            resources.ApplyResources(Me.Label1, "Label1")
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Name = "Label1"
            '
            'PrefixTextBox
            '
            resources.ApplyResources(Me.PrefixTextBox, "PrefixTextBox")
            Me.PrefixTextBox.KeyPressEventHandler = Nothing
            Me.PrefixTextBox.Name = "PrefixTextBox"
            Me.PrefixTextBox.PasteEventHandler = Nothing
            Me.PrefixTextBox.ValidatingEventHandler = Nothing
            '
            'SuffixTextBox
            '
            resources.ApplyResources(Me.SuffixTextBox, "SuffixTextBox")
            Me.SuffixTextBox.KeyPressEventHandler = Nothing
            Me.SuffixTextBox.Name = "SuffixTextBox"
            Me.SuffixTextBox.PasteEventHandler = Nothing
            Me.SuffixTextBox.ValidatingEventHandler = Nothing
            '
            'Label3
            '
            resources.ApplyResources(Me.Label3, "Label3")
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            Me.Label3.Name = "Label3"
            '
            'OutputFolderTextBox
            '
            resources.ApplyResources(Me.OutputFolderTextBox, "OutputFolderTextBox")
            Me.OutputFolderTextBox.Name = "OutputFolderTextBox"
            '
            'Label2
            '
            resources.ApplyResources(Me.Label2, "Label2")
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Name = "Label2"
            '
            'BrowseForFolderButton
            '
            resources.ApplyResources(Me.BrowseForFolderButton, "BrowseForFolderButton")
            Me.BrowseForFolderButton.Name = "BrowseForFolderButton"
            Me.BrowseForFolderButton.UseVisualStyleBackColor = True
            '
            'IREDESOutput
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.TableLayoutPanel1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.Name = "IREDESOutput"
            Me.TableLayoutPanel1.ResumeLayout(False)
            Me.TableLayoutPanel1.PerformLayout()
            Me.Panel1.ResumeLayout(False)
            Me.GroupBox3.ResumeLayout(False)
            Me.GroupBox3.PerformLayout()
            Me.RingCoordinateSystemGroupbox.ResumeLayout(False)
            Me.RingCoordinateSystemGroupbox.PerformLayout()
            CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.SuperTabControl1.ResumeLayout(False)
            Me.SuperTabControlPanel3.ResumeLayout(False)
            Me.SuperTabControlPanel3.PerformLayout()
            Me.SuperTabControlPanel1.ResumeLayout(False)
            Me.SuperTabControlPanel1.PerformLayout()
            Me.SuperTabControlPanel2.ResumeLayout(False)
            Me.SuperTabControlPanel2.PerformLayout()
            Me.GroupPanel1.ResumeLayout(False)
            Me.GroupPanel1.PerformLayout()
            CType(Me.NAVHoleDiameterTextbox, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GroupBox2.ResumeLayout(False)
            Me.GroupBox2.PerformLayout()
            Me.ResumeLayout(False)

        End Sub
    End Class
End Namespace
