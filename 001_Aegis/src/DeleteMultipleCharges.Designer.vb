<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeleteMultipleCharges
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeleteMultipleCharges))
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar
        Me.selectAllButton = New DevComponents.DotNetBar.ButtonItem
        Me.selectNoneButton = New DevComponents.DotNetBar.ButtonItem
        Me.selectBeforeButton = New DevComponents.DotNetBar.ButtonItem
        Me.selectAfterButton = New DevComponents.DotNetBar.ButtonItem
        Me.selectEvenButton = New DevComponents.DotNetBar.ButtonItem
        Me.invertSelectionButton = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem
        Me.PrintMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.ringsGroupBox = New System.Windows.Forms.GroupBox
        Me.ChargeSelectionControl = New Aegis.MultiChargeSelectionControl
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.ringsGroupBox.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonClientPanel1
        '
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = "RibbonControlStyleOffice2007"
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar3)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar2)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonPanel1, CType(resources.GetObject("RibbonPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar3
        '
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.AutoOverflowEnabled = True
        Me.RibbonBar3.AutoSizeIncludesTitle = True
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        Me.RibbonBar3.DragDropSupport = True
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.selectAllButton, Me.selectNoneButton, Me.selectBeforeButton, Me.selectAfterButton, Me.selectEvenButton, Me.invertSelectionButton})
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar3, CType(resources.GetObject("RibbonBar3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar3.TabStop = False
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'selectAllButton
        '
        resources.ApplyResources(Me.selectAllButton, "selectAllButton")
        Me.selectAllButton.BeginGroup = True
        Me.selectAllButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.selectAllButton.Image = Global.Aegis.My.Resources.AEGIS_List_Select_All_32x32
        Me.selectAllButton.Name = "selectAllButton"
        Me.selectAllButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.selectAllButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("selectAllButton.SuperTooltip"), resources.GetString("selectAllButton.SuperTooltip1"), resources.GetString("selectAllButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_Select_All_32x32, CType(resources.GetObject("selectAllButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("selectAllButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'selectNoneButton
        '
        resources.ApplyResources(Me.selectNoneButton, "selectNoneButton")
        Me.selectNoneButton.Image = Global.Aegis.My.Resources.AEGIS_List_Select_None_32x32
        Me.selectNoneButton.Name = "selectNoneButton"
        Me.selectNoneButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.selectNoneButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("selectNoneButton.SuperTooltip"), resources.GetString("selectNoneButton.SuperTooltip1"), resources.GetString("selectNoneButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_Select_None_32x32, CType(resources.GetObject("selectNoneButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("selectNoneButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'selectBeforeButton
        '
        resources.ApplyResources(Me.selectBeforeButton, "selectBeforeButton")
        Me.selectBeforeButton.Image = Global.Aegis.My.Resources.AEGIS_List_Select_Above_32x32
        Me.selectBeforeButton.Name = "selectBeforeButton"
        Me.selectBeforeButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.selectBeforeButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("selectBeforeButton.SuperTooltip"), resources.GetString("selectBeforeButton.SuperTooltip1"), resources.GetString("selectBeforeButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_Select_Above_32x32, CType(resources.GetObject("selectBeforeButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("selectBeforeButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'selectAfterButton
        '
        resources.ApplyResources(Me.selectAfterButton, "selectAfterButton")
        Me.selectAfterButton.Image = Global.Aegis.My.Resources.AEGIS_List_Select_Below_32x32
        Me.selectAfterButton.Name = "selectAfterButton"
        Me.selectAfterButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.selectAfterButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("selectAfterButton.SuperTooltip"), resources.GetString("selectAfterButton.SuperTooltip1"), resources.GetString("selectAfterButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_Select_Below_32x32, CType(resources.GetObject("selectAfterButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("selectAfterButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'selectEvenButton
        '
        resources.ApplyResources(Me.selectEvenButton, "selectEvenButton")
        Me.selectEvenButton.Image = Global.Aegis.My.Resources.AEGIS_List_EvenChecked_32x32
        Me.selectEvenButton.Name = "selectEvenButton"
        Me.selectEvenButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.selectEvenButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("selectEvenButton.SuperTooltip"), resources.GetString("selectEvenButton.SuperTooltip1"), resources.GetString("selectEvenButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_EvenChecked_32x32, CType(resources.GetObject("selectEvenButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("selectEvenButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'invertSelectionButton
        '
        resources.ApplyResources(Me.invertSelectionButton, "invertSelectionButton")
        Me.invertSelectionButton.Image = Global.Aegis.My.Resources.AEGIS_List_Invert_Selection_32x32
        Me.invertSelectionButton.Name = "invertSelectionButton"
        Me.invertSelectionButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.invertSelectionButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("invertSelectionButton.SuperTooltip"), resources.GetString("invertSelectionButton.SuperTooltip1"), resources.GetString("invertSelectionButton.SuperTooltip2"), Global.Aegis.My.Resources.AEGIS_List_Invert_Selection_32x32, CType(resources.GetObject("invertSelectionButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("invertSelectionButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.AutoSizeIncludesTitle = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar2.TabStop = False
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'PrintButton
        '
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        Me.PrintButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PrintButton.Image = Global.Aegis.My.Resources.print_32x32
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintMenuItem, Me.CopyToClipboardMenuItem})
        Me.PrintButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.PrintButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PrintButton.SuperTooltip"), resources.GetString("PrintButton.SuperTooltip1"), resources.GetString("PrintButton.SuperTooltip2"), Global.Aegis.My.Resources.print_32x32, CType(resources.GetObject("PrintButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PrintButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'PrintMenuItem
        '
        resources.ApplyResources(Me.PrintMenuItem, "PrintMenuItem")
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.SuperTooltip1.SetSuperTooltip(Me.PrintMenuItem, CType(resources.GetObject("PrintMenuItem.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CopyToClipboardMenuItem
        '
        resources.ApplyResources(Me.CopyToClipboardMenuItem, "CopyToClipboardMenuItem")
        Me.CopyToClipboardMenuItem.Name = "CopyToClipboardMenuItem"
        Me.SuperTooltip1.SetSuperTooltip(Me.CopyToClipboardMenuItem, CType(resources.GetObject("CopyToClipboardMenuItem.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ringsGroupBox
        '
        resources.ApplyResources(Me.ringsGroupBox, "ringsGroupBox")
        Me.ringsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.ringsGroupBox.Controls.Add(Me.ChargeSelectionControl)
        Me.ringsGroupBox.Name = "ringsGroupBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.ringsGroupBox, CType(resources.GetObject("ringsGroupBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ringsGroupBox.TabStop = False
        '
        'ChargeSelectionControl
        '
        resources.ApplyResources(Me.ChargeSelectionControl, "ChargeSelectionControl")
        Me.ChargeSelectionControl.GlobalSettings = Nothing
        Me.ChargeSelectionControl.Name = "ChargeSelectionControl"
        Me.ChargeSelectionControl.Ring = Nothing
        Me.ChargeSelectionControl.SelectedCharge = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.ChargeSelectionControl, CType(resources.GetObject("ChargeSelectionControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.Name = "OkButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.OkButton, CType(resources.GetObject("OkButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.RibbonClientPanel1)
        Me.GradientPanel1.Controls.Add(Me.ringsGroupBox)
        Me.GradientPanel1.Controls.Add(Me.Cancel_Button)
        Me.GradientPanel1.Controls.Add(Me.OkButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SuperTooltip1.SetSuperTooltip(Me.GradientPanel1, CType(resources.GetObject("GradientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'DeleteMultipleCharges
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DeleteMultipleCharges"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("DeleteMultipleCharges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.ringsGroupBox.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents ringsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ChargeSelectionControl As MultiChargeSelectionControl
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents PrintMenuItem As DevComponents.DotNetBar.ButtonItem
    Private WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents selectAllButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents selectNoneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents selectBeforeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents selectAfterButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents selectEvenButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents invertSelectionButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
