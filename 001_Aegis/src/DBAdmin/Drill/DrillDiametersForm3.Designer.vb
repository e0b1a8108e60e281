Namespace DBAdmin.Drill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrillDiametersForm3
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DrillDiametersForm3))
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddNewDiameterToolbarButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveSelectedDiameterToolbarButton = New DevComponents.DotNetBar.ButtonItem()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.RigNameTextbox = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.RigManufacturerTextbox = New DevComponents.DotNetBar.LabelX()
        Me.IDTextBox = New CalteNor.Common.BindingComponents.IntegerDotNetLabel(components)
        Me.sw_showAll = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.BitDiameterGridControl = New Stroma.Grid.GridControl()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.labelShow = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel4.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSendToPrinter
        '
        resources.ApplyResources(Me.ButtonSendToPrinter, "ButtonSendToPrinter")
        Me.ButtonSendToPrinter.Name = "ButtonSendToPrinter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonSendToPrinter, DirectCast(resources.GetObject("ButtonSendToPrinter.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonCopyClipboard
        '
        resources.ApplyResources(Me.ButtonCopyClipboard, "ButtonCopyClipboard")
        Me.ButtonCopyClipboard.Name = "ButtonCopyClipboard"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCopyClipboard, DirectCast(resources.GetObject("ButtonCopyClipboard.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'PrintButton
        '
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        Me.PrintButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PrintButton.Image = Global.Aegis.My.Resources.Resources.print_32x32
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonSendToPrinter, Me.ButtonCopyClipboard})
        Me.PrintButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.PrintButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PrintButton.SuperTooltip"), resources.GetString("PrintButton.SuperTooltip1"), resources.GetString("PrintButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.print_32x32, CType(resources.GetObject("PrintButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PrintButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'AddNewDiameterToolbarButton
        '
        resources.ApplyResources(Me.AddNewDiameterToolbarButton, "AddNewDiameterToolbarButton")
        Me.AddNewDiameterToolbarButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddNewDiameterToolbarButton.Image = Global.Aegis.My.Resources.Resources.diameter_add_32x32
        Me.AddNewDiameterToolbarButton.Name = "AddNewDiameterToolbarButton"
        Me.AddNewDiameterToolbarButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddNewDiameterToolbarButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddNewDiameterToolbarButton.SuperTooltip"), resources.GetString("AddNewDiameterToolbarButton.SuperTooltip1"), resources.GetString("AddNewDiameterToolbarButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.diameter_add_32x32, CType(resources.GetObject("AddNewDiameterToolbarButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddNewDiameterToolbarButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RemoveSelectedDiameterToolbarButton
        '
        resources.ApplyResources(Me.RemoveSelectedDiameterToolbarButton, "RemoveSelectedDiameterToolbarButton")
        Me.RemoveSelectedDiameterToolbarButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RemoveSelectedDiameterToolbarButton.Image = Global.Aegis.My.Resources.Resources.diameter_remove_32x32
        Me.RemoveSelectedDiameterToolbarButton.Name = "RemoveSelectedDiameterToolbarButton"
        Me.RemoveSelectedDiameterToolbarButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveSelectedDiameterToolbarButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RemoveSelectedDiameterToolbarButton.SuperTooltip"), resources.GetString("RemoveSelectedDiameterToolbarButton.SuperTooltip1"), resources.GetString("RemoveSelectedDiameterToolbarButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.diameter_remove_32x32, CType(resources.GetObject("RemoveSelectedDiameterToolbarButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("RemoveSelectedDiameterToolbarButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'GroupPanel4
        '
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel4.Controls.Add(Me.RigNameTextbox)
        Me.GroupPanel4.Controls.Add(Me.LabelX2)
        Me.GroupPanel4.Controls.Add(Me.LabelX3)
        Me.GroupPanel4.Controls.Add(Me.LabelX4)
        Me.GroupPanel4.Controls.Add(Me.RigManufacturerTextbox)
        Me.GroupPanel4.Controls.Add(Me.IDTextBox)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Name = "GroupPanel4"
        '
        '
        '
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 1
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel4, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("GroupPanel4.SuperTooltip"), resources.GetString("GroupPanel4.SuperTooltip1"), resources.GetString("GroupPanel4.SuperTooltip2"), CType(resources.GetObject("GroupPanel4.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("GroupPanel4.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("GroupPanel4.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RigNameTextbox
        '
        resources.ApplyResources(Me.RigNameTextbox, "RigNameTextbox")
        '
        '
        '
        Me.RigNameTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RigNameTextbox.Name = "RigNameTextbox"
        Me.RigNameTextbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RigNameTextbox, CType(resources.GetObject("RigNameTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RigManufacturerTextbox
        '
        resources.ApplyResources(Me.RigManufacturerTextbox, "RigManufacturerTextbox")
        '
        '
        '
        Me.RigManufacturerTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RigManufacturerTextbox.Name = "RigManufacturerTextbox"
        Me.RigManufacturerTextbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RigManufacturerTextbox, CType(resources.GetObject("RigManufacturerTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'IDTextBox
        '
        resources.ApplyResources(Me.IDTextBox, "IDTextBox")
        '
        '
        '
        Me.IDTextBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IDTextBox.IntegerValue = 0
        Me.IDTextBox.MaximumValue = 2147483647
        Me.IDTextBox.MinimumValue = -2147483648
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.IDTextBox, CType(resources.GetObject("IDTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_showAll
        '
        resources.ApplyResources(Me.sw_showAll, "sw_showAll")
        '
        '
        '
        Me.sw_showAll.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_showAll.Name = "sw_showAll"
        Me.sw_showAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_showAll, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_showAll.SuperTooltip"), resources.GetString("sw_showAll.SuperTooltip1"), resources.GetString("sw_showAll.SuperTooltip2"), CType(resources.GetObject("sw_showAll.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("sw_showAll.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_showAll.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Cancel_Button, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("Cancel_Button.SuperTooltip"), resources.GetString("Cancel_Button.SuperTooltip1"), resources.GetString("Cancel_Button.SuperTooltip2"), CType(resources.GetObject("Cancel_Button.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("Cancel_Button.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("Cancel_Button.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.OkButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("OkButton.SuperTooltip"), resources.GetString("OkButton.SuperTooltip1"), resources.GetString("OkButton.SuperTooltip2"), CType(resources.GetObject("OkButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("OkButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("OkButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'BitDiameterGridControl
        '
        resources.ApplyResources(Me.BitDiameterGridControl, "BitDiameterGridControl")
        Me.BitDiameterGridControl.AllowEdit = True
        Me.BitDiameterGridControl.AllowMultipleSelection = True
        Me.BitDiameterGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.Default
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
        Me.SuperTooltip1.SetSuperTooltip(Me.BitDiameterGridControl, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("BitDiameterDataGridView.SuperTooltip"), resources.GetString("BitDiameterDataGridView.SuperTooltip1"), resources.GetString("BitDiameterDataGridView.SuperTooltip2"), Global.Aegis.My.Resources.Resources.hole_diameter_16x16, CType(resources.GetObject("BitDiameterDataGridView.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("BitDiameterDataGridView.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.BitDiameterGridControl.VScrollOffset = 0
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        '
        '
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.RibbonBar2)
        Me.PanelEx1.Controls.Add(Me.GroupPanel4)
        Me.PanelEx1.Controls.Add(Me.sw_showAll)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
        Me.PanelEx1.Controls.Add(Me.BitDiameterGridControl)
        Me.PanelEx1.Controls.Add(Me.labelShow)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton, Me.AddNewDiameterToolbarButton, Me.RemoveSelectedDiameterToolbarButton})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleVisible = False
        '
        'labelShow
        '
        resources.ApplyResources(Me.labelShow, "labelShow")
        '
        '
        '
        Me.labelShow.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.labelShow.Name = "labelShow"
        Me.SuperTooltip1.SetSuperTooltip(Me.labelShow, CType(resources.GetObject("labelShow.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DrillDiametersForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DrillDiametersForm"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.GroupPanel4.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BitDiameterGridControl As Stroma.Grid.GridControl
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents labelShow As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_showAll As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents RigNameTextbox As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RigManufacturerTextbox As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonSendToPrinter As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonCopyClipboard As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddNewDiameterToolbarButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RemoveSelectedDiameterToolbarButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents IDTextBox As CalteNor.Common.BindingComponents.IntegerDotNetLabel
End Class
End Namespace
