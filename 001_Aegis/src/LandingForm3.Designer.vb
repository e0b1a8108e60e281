<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LandingForm3
    Inherits Global.Aegis.ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LandingForm3))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.NewProjectButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OpenProjectButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DatabaseButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Break2DButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.recentDocumentsGrid = New CalteNor.StromaGrid()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAC59A2C94A3"
        '
        'NewProjectButton
        '
        Me.NewProjectButton.BeginGroup = True
        Me.NewProjectButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.NewProjectButton.Image = Global.Aegis.My.Resources.Resources.project_new_32x32
        Me.NewProjectButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.NewProjectButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.NewProjectButton.Name = "NewProjectButton"
        Me.NewProjectButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.NewProjectButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("NewProjectButton.SuperTooltip"), resources.GetString("NewProjectButton.SuperTooltip1"), resources.GetString("NewProjectButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.project_new_tooltip, Global.Aegis.My.Resources.Resources.project_new_tooltip, CType(resources.GetObject("NewProjectButton.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("NewProjectButton.SuperTooltip4"), Boolean), CType(resources.GetObject("NewProjectButton.SuperTooltip5"), Boolean), CType(resources.GetObject("NewProjectButton.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.NewProjectButton, "NewProjectButton")
        '
        'OpenProjectButton
        '
        Me.OpenProjectButton.Image = Global.Aegis.My.Resources.Resources.project_open_32x32
        Me.OpenProjectButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.OpenProjectButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.OpenProjectButton.Name = "OpenProjectButton"
        Me.OpenProjectButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.OpenProjectButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("OpenProjectButton.SuperTooltip"), resources.GetString("OpenProjectButton.SuperTooltip1"), resources.GetString("OpenProjectButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.project_open_32x32, Global.Aegis.My.Resources.Resources.project_open_32x32, CType(resources.GetObject("OpenProjectButton.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("OpenProjectButton.SuperTooltip4"), Boolean), CType(resources.GetObject("OpenProjectButton.SuperTooltip5"), Boolean), CType(resources.GetObject("OpenProjectButton.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.OpenProjectButton, "OpenProjectButton")
        '
        'DatabaseButton
        '
        Me.DatabaseButton.BeginGroup = True
        Me.DatabaseButton.Image = Global.Aegis.My.Resources.Resources.database_open_32x32
        Me.DatabaseButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.DatabaseButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.DatabaseButton.Name = "DatabaseButton"
        Me.DatabaseButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.DatabaseButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("DatabaseButton.SuperTooltip"), resources.GetString("DatabaseButton.SuperTooltip1"), resources.GetString("DatabaseButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.database_open_32x32, Global.Aegis.My.Resources.Resources.project_open_32x32, CType(resources.GetObject("DatabaseButton.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("DatabaseButton.SuperTooltip4"), Boolean), CType(resources.GetObject("DatabaseButton.SuperTooltip5"), Boolean), CType(resources.GetObject("DatabaseButton.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.DatabaseButton, "DatabaseButton")
        '
        'Break2DButton
        '
        Me.Break2DButton.Image = Global.Aegis.My.Resources.Resources.break_workbook_32x32
        Me.Break2DButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.Break2DButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.Break2DButton.Name = "Break2DButton"
        Me.Break2DButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.Break2DButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("Break2DButton.SuperTooltip"), resources.GetString("Break2DButton.SuperTooltip1"), resources.GetString("Break2DButton.SuperTooltip2"), Global.Aegis.My.Resources.Resources.WorkflowWorkboock, Global.Aegis.My.Resources.Resources.WorkflowWorkboock, CType(resources.GetObject("Break2DButton.SuperTooltip3"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("Break2DButton.SuperTooltip4"), Boolean), CType(resources.GetObject("Break2DButton.SuperTooltip5"), Boolean), CType(resources.GetObject("Break2DButton.SuperTooltip6"), System.Drawing.Size)))
        resources.ApplyResources(Me.Break2DButton, "Break2DButton")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.recentDocumentsGrid)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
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
        'recentDocumentsGrid
        '
        Me.recentDocumentsGrid.AllowableTableGrowth = False
        resources.ApplyResources(Me.recentDocumentsGrid, "recentDocumentsGrid")
        Me.recentDocumentsGrid.DisplayBaseUnits = False
        Me.recentDocumentsGrid.MainTitle = ""
        Me.recentDocumentsGrid.MaxNumberOfGroups = 4
        Me.recentDocumentsGrid.Name = "recentDocumentsGrid"
        Me.recentDocumentsGrid.PreventNonNumericPaste = False
        Me.recentDocumentsGrid.RetainEmptyEntries = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundHoverEnabled = False
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.NewProjectButton, Me.OpenProjectButton, Me.DatabaseButton, Me.Break2DButton})
        Me.RibbonBar1.ItemSpacing = 5
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAC59A2C94A3"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'LandingForm3
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LandingForm3"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents recentDocumentsGrid As CalteNor.StromaGrid
    Private WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Private WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents NewProjectButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents OpenProjectButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DatabaseButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Break2DButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
